namespace Infragistics.Win.UltraWinSchedule
{
	using System;
	using System.Globalization;
	using System.Collections;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing.Design;
	using System.Text;
	using System.Runtime.CompilerServices;
	using System.Diagnostics.CodeAnalysis;
	using Infragistics.Shared;
	using Infragistics.Win;
	using Infragistics.Win.Misc;
	using Infragistics.Win.UltraWinSchedule;
	using Infragistics.Win.UltraWinToolbars;
	using Infragistics.Win.UltraWinEditors;
	using Infragistics.Win.UltraWinTabControl;
	using Infragistics.Win.UltraMessageBox;

	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class TasksDataBinding : DataBindingsBase
	{
		#region Private Members

		private TasksAdapter tasksAdapter;
		private string dateTimeFormatString;
		private System.IFormatProvider dateTimeFormatInfo;
		private DateSerializationMode dateSerializationMode;
		private DateDeserializationMode dateDeserializationMode;

		#endregion //Private Members

		#region Constructor

		internal TasksDataBinding(UltraCalendarInfo calendarInfo)
			: base(calendarInfo, 13)
		{
		}

		#endregion //Constructor

		#region Base Class Overrides

		#region ItemList

		internal override DataBoundItemsBase ItemList
		{
			get
			{
				// The adapter is created on first access and wraps the owner's root task
				// collection.
				if (this.tasksAdapter == null)
				{
					this.tasksAdapter = new TasksAdapter(this.OwnerCalendarInfo.Tasks);
				}
				return this.tasksAdapter;
			}
		} 
		#endregion ItemList

		#region ItemPropertyDescriptorCreator

		/// <summary>
		/// Tasks do not support named item properties, so this override always throws.
		/// </summary>
		protected override PropertyDescriptor ItemPropertyDescriptorCreator(Type type, string name)
		{
			throw new Exception(SR.GetString("LE_AppointmentsDataBinding_CannotBind"));
		} 
		#endregion ItemPropertyDescriptorCreator

		#region DataBoundItemCreator

		internal override IDataBoundItem DataBoundItemCreator(int listIndex, object listObject, out bool isValidItem)
		{
			// Create the task object
			//
			Task item = new Task(listIndex, listObject);
			IDataBoundItem idbi = item;

			// The new task is marked dirty against the owner calendar info. The result decides
			// whether the row counts as a valid item.
			isValidItem = idbi.DirtyItem(this.OwnerCalendarInfo, true);

			return idbi;
		}

		#endregion DataBoundItemCreator

		#region OnDataSourceRemoved
		protected internal override void OnDataSourceRemoved()
		{
			UltraCalendarInfo ci = this.OwnerCalendarInfo;

			if (ci != null)
			{
				// Removing the data source removes every task, with full notification.
				ci.Tasks.Clear(TasksCollection.Notification.All, false, false);
			}
		} 
		#endregion OnDataSourceRemoved

		#region FullSynchronization

		protected override void FullSynchronization(IList itemList, IList boundList)
		{
			UltraCalendarInfo ci = this.OwnerCalendarInfo;
			TasksCollection tasks = (ci != null) ? ci.Tasks : null;

			// Without an owner calendar info there is no collection to synchronize into.
			if (null == tasks)
				return;

			Dictionary<Guid, Task> pendingSyncList = this.tasksAdapter != null ? this.tasksAdapter.PendingSyncList : null;

			// Clear the stale items if any because non-full synchronization and full 
			// synchronization can happen simultaneouly which nests the storing and
			// restoring of the selected items and that can result in duplicates.
			// 
			// ------------------------------------------------------------------
			if (null != pendingSyncList && pendingSyncList.Count > 0)
				pendingSyncList.Clear();			
			// ------------------------------------------------------------------

			base.FullSynchronization(itemList, boundList);

			// Read the list again after the base pass. It may have been null before the pass and
			// been created by Add_FullSynchronization during it.
			pendingSyncList = this.tasksAdapter != null ? this.tasksAdapter.PendingSyncList : null;

			// Hook ourselves back in so the tasks can be acted upon after having been
			// initialized by the full synchronization. Primarily this is needed when
			// doing dependency manipulation since it would try to override the info 
			// already setup in the pending sync list. So we'll just use them as is
			// so it can effect the restoration of all the tasks.
			//
			// ------------------------------------------------------------------
			if (null != pendingSyncList)
			{
				Dictionary<Guid,Task>.ValueCollection values = pendingSyncList.Values;

				// Dictionary order is not the source order, so a child may be reached before its
				// parent. The child still goes straight into parentTask.Tasks, whether or not the
				// parent has been inserted yet.
				foreach (Task task in values)
				{
					// If one task is the child of another and it was only 
					// inserted in the collection then we have to add it as 
					// a child.
					Task parentTask = null;
					TasksCollection taskTasks = null;
					Guid? parentTaskId = task.GetParentTaskId(ci);

					// A null or Guid.Empty parent id marks a root task, which goes into the root
					// collection. Any other id is looked up only among the tasks collected in this
					// pass.
					if ( parentTaskId.HasValue && !parentTaskId.Value.Equals( Guid.Empty ) )
					{
						if ( pendingSyncList.TryGetValue( parentTaskId.Value, out parentTask ) )
							taskTasks = parentTask.Tasks;
					}
					else
					{
						taskTasks = tasks;
					}

					// When the parent id is set but no pending task has that Id, taskTasks stays
					// null and the task is inserted into no collection here.
					if ( null != taskTasks )
						taskTasks.InsertHelper( -1, task, TasksCollection.Notification.All, false );
				}
			}					
			
			// ------------------------------------------------------------------

			// Iterate the tasks to rebuild the flat list of tasks and
			// reinitialize the tasks' dependency information if any.
			//
			Dictionary<Guid,Task> table = new Dictionary<Guid,Task>(0);
			// The flat Id-to-task table must be complete before dependencies are resolved, because
			// InitializeTaskDependencies looks tasks up by Id in it.
			tasks.InitializeFlatTaskTable(ref table);

			tasks.InitializeTaskDependencies(table);
		}

		#endregion //FullSynchronization

		#endregion //Base Class Overrides

		#region Private/Internal methods

		#region TasksCollection 

		internal TasksCollection TasksCollection
		{
			get
			{
				return this.OwnerCalendarInfo.Tasks;
			}			
		} 
		#endregion //TasksCollection

		#region AllPropertiesMember

		/// <summary>
		/// Gets or sets the member name to extract the data for all task
		/// properties from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>AllPropertiesMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is serialized <see cref="Task"/> object
		/// data.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_AllPropertiesMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string AllPropertiesMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.AllPropertiesMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.AllPropertiesMember); }
		}

		#endregion //AllPropertiesMember

		#region StartDateTimeMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.StartDateTime"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>StartDateTimeMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the start date
		/// of the task. If this property is not specified or it is not bound then the 
		/// start date of the task is determined based upon other information. For 
		/// example if the <see cref="Task.Duration"/> and <see cref="Task.Constraint"/>
		/// is specifed than the start date may be determined based on the dates of other 
		/// tasks that were specified using their start dates.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// <seealso cref="NameMember"/>
		/// <seealso cref="DurationMember"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_StartDateTimeMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string StartDateTimeMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.StartDateTimeMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.StartDateTimeMember); }
		}

		#endregion //StartDateTimeMember

		#region ConstraintMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Constraint"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>ConstraintMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the constraint
		/// type of the task. A task's constraint defins the type of constraint associated with a task.
		/// <b>Task constraints</b> determine how a task starts, and thus how it progresses through 
		/// the project plan. <b>Constraints</b> are managed using <b>constraint dates</b> (which is specified 
		/// using the <see cref="Task.ConstraintDateTime"/> property);the information of a task is enhanced 
		/// with a constraint date to define whether the start or the end of the task rely on a specific date.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_ConstraintMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string ConstraintMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.ConstraintMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.ConstraintMember); }
		}

		#endregion //ConstraintMember

		#region ConstraintDateTimeMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.ConstraintDateTime"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>ConstraintDateTimeMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the constraint datetime
		/// of the task. A task's constraint datetime specifies a date in conjunction with the <see cref="Task.Constraint"/>.
		/// <b>Constraints</b> are managed using <b>constraint dates</b> (which is specified using the <see cref="Task.ConstraintDateTime"/> 
		/// property);the information of a task is enhanced with a constraint date to define whether the start or the end of the task 
		/// rely on a specific date.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_ConstraintDateTimeMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string ConstraintDateTimeMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.ConstraintDateTimeMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.ConstraintDateTimeMember); }
		}

		#endregion //ConstraintDateTimeMember

		#region DeadlineMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Deadline"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>DeadlineMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the deadline
		/// of the task. Sometimes in projects you have target dates for tasks that are different from 
		/// the tasks' constraint dates, but nevertheless are important for the project workers as 
		/// reminders or as deadlines to be achieved.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_DeadlineMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string DeadlineMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.DeadlineMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.DeadlineMember); }
		}

		#endregion //DeadlineMember

		#region MilestoneMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Milestone"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>MilestoneMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used to indicate
		/// whether the task is a milestone or not. Use milestones to monitor the progress of 
		/// important results or to show interim deliverables.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_MilestoneMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string MilestoneMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.MilestoneMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.MilestoneMember); }
		}

		#endregion //MilestoneMember

		#region NotesMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Notes"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>NotesMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the notes
		/// of the task.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_NotesMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string NotesMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.NotesMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.NotesMember); }
		}

		#endregion //NotesMember

		#region PercentCompleteMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.PercentComplete"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>PercentCompleteMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the percentage
		/// of the task.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_PercentCompleteMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string PercentCompleteMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.PercentCompleteMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.PercentCompleteMember); }
		}

		#endregion //PercentCompleteMember

		#region NameMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Name"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>NameMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the name
		/// of the task.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// <seealso cref="StartDateTimeMember"/>
		/// <seealso cref="DurationMember"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_NameMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string NameMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.NameMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.NameMember); }
		}

		#endregion //NameMember

		#region IdMember

		/// <summary>
		/// Gets or sets the member name to extract tthe task's identifier from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>IdMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the unique
		/// identifier for the task.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_IdMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string IdMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.IdMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.IdMember); }
		}

		#endregion //IdMember

		#region ParentTaskIdMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.ParentTaskId"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>ParentTaskIdMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the identifier
		/// of the task's parent. This property identifies the tasks that are parents of a summary 
		/// task in the hierarchy.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_ParentTaskIdMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string ParentTaskIdMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.ParentTaskIdMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.ParentTaskIdMember); }
		}

		#endregion //ParentTaskIdMember

		#region ProjectKeyMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.ProjectKey"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>ProjectKeyMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the project
		/// key of the task. This property identifies the project the task belongs to.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_ProjectKeyMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string ProjectKeyMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.ProjectKeyMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.ProjectKeyMember); }
		}

		#endregion //ProjectKeyMember

		#region DurationMember

		/// <summary>
		/// Gets or sets the member name to extract the <see cref="Task.Duration"/> property
		/// of the task from.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <b>DurationMember</b> specifies the column or member name from 
		/// a bound <see cref="UltraCalendarInfo.DataSource"/> whose value is used as the duration
		/// of the task. There are two ways to manage task duration: by using a specific start date 
		/// and a finish date, or by entering a start date and specifying the duration. When the <b>DurationMember</b>
		/// is specified but the <see cref="StartDateTimeMember"/> is not specified, the task business
		/// object may determine the start date of the task based on the information of other tasks.</p>
		/// <seealso cref="DataBindingsBase.PropertyNames"/>
		/// <seealso cref="NameMember"/>
		/// <seealso cref="StartDateTimeMember"/>
		/// </remarks>
		[LocalizedDescription("TasksDataBinding_DurationMember")]
		[LocalizedCategory("LC_Data")]
		[DefaultValue(null)]
		[Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")]
		public string DurationMember
		{
			get { return this.GetPropertyName(TasksDataBindingPropertyIds.DurationMember); }
			set { this.SetPropertyName(value, TasksDataBindingPropertyIds.DurationMember); }
		}

		#endregion //DurationMember

		#region DateSerializationMode

		/// <summary>
		/// Determines how data-source dates are serialized.
		/// </summary>
		/// <seealso cref="DateDeserializationMode"/>
		/// <seealso cref="AppointmentsDataBinding.DateSerializationMode"/>
		/// <seealso cref="AppointmentRecurrenceDataBinding.DateSerializationMode"/>
		/// <seealso cref="ResourcesDataBinding.DateSerializationMode"/>
		/// <seealso cref="TimeZonesDataBinding.DateSerializationMode"/>
		/// <seealso cref="SchedulingOptionsDataBinding.DateSerializationMode"/>
		[LocalizedCategory("LC_Data")]
		[LocalizedDescription("TasksDataBinding_DateSerializationMode")]
		public virtual DateSerializationMode DateSerializationMode
		{
			get
			{
				return this.dateSerializationMode;
			}

			set
			{
				// Notification fires only on an actual change, so assigning the same mode again is
				// silent.
				if (value != this.dateSerializationMode)
				{
					this.dateSerializationMode = value;
					this.NotifyPropChange(PropertyIds.DateSerializationMode);
				}
			}
		}

		/// <summary>
		/// Determines whether the <see cref="DateSerializationMode"/> property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDateSerializationMode()
		{
			// Local time is the default serialization mode, so only universal time is persisted.
			return this.DateSerializationMode != DateSerializationMode.SerializeDatesAsLocalTime;
		}

		/// <summary>
		/// Resets the <see cref="DateSerializationMode"/> property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDateSerializationMode()
		{
			this.DateSerializationMode = DateSerializationMode.SerializeDatesAsLocalTime;
		}

		#endregion //DateSerializationMode

		#region DateDeserializationMode

		/// <summary>
		/// Determines how data-source dates are deserialized.
		/// </summary>
		/// <seealso cref="DateSerializationMode"/>
		/// <seealso cref="AppointmentsDataBinding.DateDeserializationMode"/>
		/// <seealso cref="AppointmentRecurrenceDataBinding.DateDeserializationMode"/>
		/// <seealso cref="ResourcesDataBinding.DateDeserializationMode"/>
		/// <seealso cref="TimeZonesDataBinding.DateDeserializationMode"/>
		/// <seealso cref="SchedulingOptionsDataBinding.DateDeserializationMode"/>
		[LocalizedCategory("LC_Data")]
		[LocalizedDescription("TasksDataBinding_DateDeserializationMode")]
		public DateDeserializationMode DateDeserializationMode
		{
			get
			{
				return this.dateDeserializationMode;
			}

			set
			{
				if (value != this.dateDeserializationMode)
				{
					this.dateDeserializationMode = value;
					this.NotifyPropChange(PropertyIds.DateDeserializationMode);
				}
			}
		}

		/// <summary>
		/// Determines whether the <see cref="DateDeserializationMode"/> property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDateDeserializationMode()
		{
			// Only a non-default deserialization mode is persisted.
			return this.DateDeserializationMode != DateDeserializationMode.Default;
		}

		/// <summary>
		/// Resets the <see cref="DateDeserializationMode"/> property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDateDeserializationMode()
		{
			this.DateDeserializationMode = DateDeserializationMode.Default;
		}

		#endregion //DateDeserializationMode	
    
		#region DateTimeFormatString

		/// <summary>
		/// Use this property to get or set the format string that will be applied while extracting data from the data source.
		/// </summary>
		/// <seealso cref="DateTimeFormatInfo"/>
		/// <seealso cref="SchedulingOptionsDataBinding.DateTimeFormatString"/>
		/// <seealso cref="ResourcesDataBinding.DateTimeFormatString"/>
		/// <seealso cref="TimeZonesDataBinding.DateTimeFormatString"/>
		/// <seealso cref="AppointmentRecurrenceDataBinding.DateTimeFormatString"/>
		/// <seealso cref="AppointmentsDataBinding.DateTimeFormatString"/>		
		[LocalizedCategory("LC_Data")]
		[LocalizedDescription("TasksDataBinding_DateTimeFormatString")]
		public virtual string DateTimeFormatString
		{
			get 
			{
				return this.dateTimeFormatString;
			}
			set
			{
				// Ordinal string inequality; any change, including case, raises a notification.
				if (value != this.dateTimeFormatString)
				{
					this.dateTimeFormatString = value;
					this.NotifyPropChange(PropertyIds.DateTimeFormatString);
				}
			}
		}

		/// <summary>
		/// Determines if the DateTimeFormatString property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDateTimeFormatString()
		{
			// A null format string is the default; any non-null value, even an empty one, is
			// persisted.
			return (DateTimeFormatString != null);
		}

		/// <summary>
		/// Resets the DateTimeFormatString to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDateTimeFormatString() 
		{
			this.DateTimeFormatString = null;
		}
   		#endregion     
    
		#region DateTimeFormatInfo

		/// <summary>
		/// Use this property to get or set an object that controls how dates are extracted from the data source.<br></br> Typical usage is to set the property to a CultureInfo instance.
		/// </summary>
		/// <seealso cref="DateTimeFormatString"/>
		/// <seealso cref="SchedulingOptionsDataBinding.DateTimeFormatInfo"/>
		/// <seealso cref="ResourcesDataBinding.DateTimeFormatInfo"/>
		/// <seealso cref="TimeZonesDataBinding.DateTimeFormatInfo"/>
		/// <seealso cref="AppointmentRecurrenceDataBinding.DateTimeFormatInfo"/>
		/// <seealso cref="AppointmentsDataBinding.DateTimeFormatInfo"/>		
		[LocalizedCategory("LC_Data")]
		[LocalizedDescription("TasksDataBinding_DateTimeFormatInfo")]
		public virtual System.IFormatProvider DateTimeFormatInfo
		{
			get 
			{
				return this.dateTimeFormatInfo;
			}
			set
			{
				// Reference comparison; assigning an equal but distinct provider still notifies.
				if (value != this.dateTimeFormatInfo)
				{
					this.dateTimeFormatInfo = value;
					this.NotifyPropChange(PropertyIds.DateTimeFormatInfo);
				}
			}
		}

		/// <summary>
		/// Determines if the DateTimeFormatInfo property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeDateTimeFormatInfo()
		{
			// A null provider is the default; any assigned provider is persisted.
			return (DateTimeFormatInfo != null);
		}

		/// <summary>
		/// Resets the DateTimeFormatInfo to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDateTimeFormatInfo() 
		{
			this.DateTimeFormatInfo = null;
		}
		#endregion 
    
		#region IsMemberPropertySet

		/// <summary>
		/// True when at least one member name is neither null nor empty.
		/// </summary>
		private bool IsMemberPropertySet
		{
			get
			{
				string[] propNames = this.PropertyNames;
				
				// A null PropertyNames array counts as no member set.
				int count = null != propNames ? propNames.Length : 0;

				for (int index = 0; index < count; index++)
				{
					if (false == string.IsNullOrEmpty(propNames[index]))
						return true;
				}
				return false;
			}
		} 
		#endregion //IsMemberPropertySet

		#region IsRequired
		/// <summary>
		/// Name, start date-time and duration are the only members whose absence is reported
		/// through TaskDataError.
		/// </summary>
		internal bool IsRequired(TasksDataBindingPropertyIds propId)
		{
			switch (propId)
			{
				case TasksDataBindingPropertyIds.NameMember:
				case TasksDataBindingPropertyIds.StartDateTimeMember:
				case TasksDataBindingPropertyIds.DurationMember:
					return true;
			}

			return false;
		}
		#endregion //IsRequired

		#region GetPropertyName
		private string GetPropertyName(TasksDataBindingPropertyIds propId)
		{
			// The enum value is used directly as an index into PropertyNames, so every
			// TasksDataBindingPropertyIds value used here must fall within that array.
			return this.PropertyNames[(int)propId];
		} 
		#endregion

		#region SetPropertyName

		private void SetPropertyName(string name, TasksDataBindingPropertyIds propId)
		{
			// Names are stripped first, so the stored name and the comparison both use the
			// stripped form.
			string strippedName = DataBindingUtils.StripMember(name);

			string oldName = this.PropertyNames[(int)propId];

			// Member names are compared without regard to case, so changing only the case of a
			// name, for example "Name" to "NAME", changes nothing and raises no notification.
			if (!string.Equals(strippedName, oldName, StringComparison.InvariantCultureIgnoreCase))
			{
				// The old name is captured before the slot is overwritten; existing tasks only
				// need their cached values dirtied if a member was bound before.
				bool oldNameSet = false == string.IsNullOrEmpty(oldName);

				this.PropertyNames[(int)propId] = strippedName;
				// Descriptors are rebuilt before tasks are dirtied so a re-read uses the new
				// member.
				this.InitializePropertyDescriptors();

				if (oldNameSet && null != this.OwnerCalendarInfo)
				{
					RootTasksCollection rootTasks = this.OwnerCalendarInfo.Tasks;

					// Only the root collection is walked here; whether children are reached is up
					// to Task.DirtyBoundPropertyValue.
					for (int i = 0; i < rootTasks.Count; i++)
					{
						Task task = rootTasks[i];
						task.DirtyBoundPropertyValue(propId);
					}
				}

				this.NotifyPropChange(propId);
			}
		} 
		#endregion //SetPropertyName

		#region TasksDataBindingPropertyIds->TaskBoundPropertyIds Conversion
		/// <summary>
		/// Maps a binding slot to the task's matching bound-property id. IdMember and any unlisted
		/// value map to None.
		/// </summary>
		internal static TaskBoundPropertyIds FromBoundPropId(TasksDataBindingPropertyIds propId)
		{
			switch (propId)
			{
				case TasksDataBindingPropertyIds.AllPropertiesMember:
					return TaskBoundPropertyIds.All;
				case TasksDataBindingPropertyIds.DurationMember:
					return TaskBoundPropertyIds.Duration;
				case TasksDataBindingPropertyIds.NameMember:
					return TaskBoundPropertyIds.Name;
				case TasksDataBindingPropertyIds.StartDateTimeMember:
					return TaskBoundPropertyIds.StartDateTime;
				case TasksDataBindingPropertyIds.ParentTaskIdMember:
					return TaskBoundPropertyIds.ParentTaskId;
				case TasksDataBindingPropertyIds.ProjectKeyMember:
					return TaskBoundPropertyIds.ProjectKey;
				case TasksDataBindingPropertyIds.ConstraintMember:
					return TaskBoundPropertyIds.Constraint;
				case TasksDataBindingPropertyIds.ConstraintDateTimeMember:
					return TaskBoundPropertyIds.ConstraintDateTime;
				case TasksDataBindingPropertyIds.DeadlineMember:
					return TaskBoundPropertyIds.Deadline;
				case TasksDataBindingPropertyIds.MilestoneMember:
					return TaskBoundPropertyIds.Milestone;
				case TasksDataBindingPropertyIds.NotesMember:
					return TaskBoundPropertyIds.Notes;
				case TasksDataBindingPropertyIds.PercentCompleteMember:
					return TaskBoundPropertyIds.PercentComplete;
				default:
					return TaskBoundPropertyIds.None;
			}
		}
		#endregion //TasksDataBindingPropertyIds->TaskBoundPropertyIds Conversion

		#region BoundPropertyGet
		internal bool BoundPropertyGet(Task task, TasksDataBindingPropertyIds propId, out object value)
		{
			value = System.DBNull.Value;

			// Without a binding list there is nothing to read, so the result is false with value
			// as DBNull.
			if (null == this.BindingList)
				return false;

			IDataBoundItem idbi = task;

			// Get the boundObject from the task
			//
			object boundObject = idbi as Task != null ? idbi.ListObject : null;
			UltraCalendarInfo ci = this.OwnerCalendarInfo;

			PropertyDescriptor pd = this.PropertyDescriptors[(int)propId];

			// A null descriptor means no member is mapped for this property, or it did not resolve
			// against the source.
			if (null == pd)
				return false;

			object rawValue = null;
			// A getter that throws is treated like an unbound member: the method returns false and
			// value stays DBNull.
			try
			{
				rawValue = pd.GetValue(boundObject);
			}
			catch
			{
				return false;
			}

			// Only Name, StartDateTime and Duration raise a missing-value error. Tasks filled from
			// the all-properties member are exempt, since their values come from the serialized
			// bytes instead.
			if ((null == rawValue || rawValue == System.DBNull.Value) &&
				task.usedAllProperties == false	&&
				this.IsRequired(propId))
			{
				string message = SR.GetString("TasksDataBinding_TaskDataError_DialogMessage");

				TaskDataErrorEventArgs errorEventArgs = new TaskDataErrorEventArgs(
					task, propId,
					this.ShowErrorMessageBox,
					this.PropertyNames[(int)propId],
					rawValue,
					message);

				// Invoke the task data error event to allow the user to indicate 
				// whether to show the error message box or not
				//     
				ci.OnTaskDataError(errorEventArgs);

				// Clearing ShowErrorMessageBox before showing the box means at most one message
				// box appears per binding until the flag is set again. The TaskDataError event is
				// still raised for every later missing value.
				if (true == errorEventArgs.ShowMessageBox)
				{
					this.ShowErrorMessageBox = false;
					UltraMessageBoxManager.Show(message, SR.GetString("TasksDataBinding_TaskDataError_DialogTitle"));
				}
            }

			// Conversion runs even after an error was reported. A missing value then returns
			// false, leaving value as DBNull.
			return this.Convert(rawValue, propId, out value);
		}
		#endregion //BoundPropertyGet

		#region Convert
		internal bool Convert(object rawValue, TasksDataBindingPropertyIds propId, out object value)
		{
			value = System.DBNull.Value;
			bool valueSet = false;

			// No culture is passed to DataBindConvert; only the format string and provider set on
			// this binding take part.
			CultureInfo culture = null;

			string formatString = this.DateTimeFormatString;
			IFormatProvider formatInfo = this.DateTimeFormatInfo;

			// Null and DBNull skip every branch, so the method returns false with value left as
			// DBNull. IdMember and any id without a case also fall through to false.
			if (rawValue != System.DBNull.Value && rawValue != null)
			{
				switch (propId)
				{
					case TasksDataBindingPropertyIds.StartDateTimeMember:
						value = DataBindingsBase.ConvertDateTimeHelper(rawValue,
							this.DateSerializationMode,
							this.DateDeserializationMode,
							formatString, formatInfo);

						// Success depends only on the helper returning a DateTime. Any other
						// result, DBNull included, counts as not converted.
						valueSet = value is DateTime;
						break;

					case TasksDataBindingPropertyIds.DurationMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(TimeSpan), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.NameMember:
					case TasksDataBindingPropertyIds.ProjectKeyMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(string), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.ParentTaskIdMember:
					case TasksDataBindingPropertyIds.IdMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(Guid), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.ConstraintMember:
                    {
                        object result = DataBindingUtils.DataBindConvert(rawValue, typeof(int), culture, formatString, formatInfo, out valueSet);
						// An integer that is not a defined TaskConstraint, or a value that cannot
						// convert at all, becomes Task.DefaultConstraint. valueSet keeps the
						// result of the int conversion, so an undefined number such as 99 returns
						// true with the default constraint, while a non-numeric string returns
						// false.
						value = valueSet && result is int && Enum.IsDefined(typeof(TaskConstraint), result) ? (TaskConstraint)(int)result : Task.DefaultConstraint;
						break;
                    }
					case TasksDataBindingPropertyIds.ConstraintDateTimeMember:
						value = DataBindingsBase.ConvertDateTimeHelper(rawValue,
							this.DateSerializationMode,
							this.DateDeserializationMode,
							formatString, formatInfo);
						valueSet = value is DateTime;
						break;

					case TasksDataBindingPropertyIds.DeadlineMember:
						value = DataBindingsBase.ConvertDateTimeHelper(rawValue,
							this.DateSerializationMode,
							this.DateDeserializationMode,
							formatString, formatInfo);
						valueSet = value is DateTime;
						break;

					case TasksDataBindingPropertyIds.MilestoneMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(bool), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.NotesMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(string), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.PercentCompleteMember:
						value = DataBindingUtils.DataBindConvert(rawValue, typeof(float), culture, formatString, formatInfo, out valueSet);
						break;

					case TasksDataBindingPropertyIds.AllPropertiesMember:
						{
							// The all-properties member must hold a byte array. Any other type, or
							// bytes that Task.FromBytes does not turn into a Task, returns false.
							byte[] bytes = rawValue as byte[];
							value = null != bytes ? Task.FromBytes(bytes) : null;
							valueSet = null != value as Task;
						}
						break;

				}
			}

			return valueSet;
		} 
		#endregion Convert
  
		#region BoundPropertySet

		internal bool BoundPropertySet(Task task, TasksDataBindingPropertyIds propId, object value)
		{
			if (null == task || task.Disposed)
				return false;

			IDataBoundItem idbi = task;

			object boundObject = idbi.ListObject;
			if (null == boundObject)
				return false;

			PropertyDescriptor pd = this.PropertyDescriptors[(int)propId];

			if (null != pd)
			{
				// Change notifications from the data source are unwired while writing, so this
				// binding's own edit is not read back as an external change. They are wired again
				// after the edit.
				this.WireDataSource(false);

				// BeginEdit and EndEdit bracket the single write. EndEdit runs in the finally
				// block even when SetValue throws.
				bool valueWritten = true;
				DataBindingsBase.BeginEdit(boundObject);
				try
				{
					// Only DateTime values are converted, and only in universal-time mode. In
					// local mode the value is written unchanged.
					if (this.DateSerializationMode == DateSerializationMode.SerializeDatesAsUniversalTime
						&& value is DateTime)
						value = ((DateTime)value).ToUniversalTime();

					// Data sources such as DataRow columns expect DBNull rather than null for an
					// empty value.
					if (null == value)
						value = System.DBNull.Value;

					try
					{
						pd.SetValue(boundObject, value);
					}
					catch
					{
						valueWritten = false;
					}
				}
				finally
				{
					DataBindingsBase.EndEdit(boundObject);
				}

				this.WireDataSource(true);

				return valueWritten;
			}

			return false;

		} 
		#endregion //BoundPropertySet

		#region ShouldSerialize
		/// <summary>
		/// The binding is serialized when any member is mapped, any date setting differs from its
		/// default, or the base has state to save.
		/// </summary>
		public override bool ShouldSerialize()
		{
			return  this.IsMemberPropertySet 
					|| this.ShouldSerializeDateSerializationMode()
					|| this.ShouldSerializeDateDeserializationMode()
					|| this.ShouldSerializeDateTimeFormatInfo()
					|| this.ShouldSerializeDateTimeFormatString()
					|| base.ShouldSerialize();
		}
		#endregion ShouldSerialize

		#region Reset
		/// <summary>
		/// Resets the date settings here; member names are left to base.Reset.
		/// </summary>
		public override void Reset()
		{
			this.ResetDateSerializationMode();
			this.ResetDateDeserializationMode();
			this.ResetDateTimeFormatString();
			this.ResetDateTimeFormatInfo();

			base.Reset();
		}

		#endregion Reset

		#region SaveTask
		internal byte[] SaveTask(Task task)
		{
			// In universal-time mode the saved bytes carry DateTimeKind.Utc, otherwise
			// Unspecified. The true flag marks the save as going to the data source.
			TasksDataBindingStreamingContext context = new TasksDataBindingStreamingContext(
				this.DateSerializationMode == DateSerializationMode.SerializeDatesAsUniversalTime ? DateTimeKind.Utc : DateTimeKind.Unspecified
				, true);

			return task.Save(context);
		}
		#endregion SaveTask

		#endregion //Private/Internal methods

		#region Data Members

		/// <summary>
		/// Presents the task hierarchy to the binding base as one flat list, and defers
		/// full-synchronization inserts until the whole source has been read.
		/// </summary>
		private class TasksAdapter : DataBoundItemsBase
		{
			RootTasksCollection tasks;
			List<Task> flatList;
			Dictionary<Guid, Task> pendingSyncList;

			#region Constructor
			public TasksAdapter(RootTasksCollection tasks)
			{
				this.tasks = tasks;
			}
			#endregion //Constructor

			#region FlatList

			/// <summary>
			/// Built lazily from the root collection and discarded by every mutating member, so it
			/// is rebuilt on the next read.
			/// </summary>
			private List<Task> FlatList
			{
				get
				{
					if (null == this.flatList)
					{
						this.flatList = new List<Task>();

						PopulateFlatList(this.tasks, this.flatList);
					}

					return this.flatList;
				}
			}

			/// <summary>
			/// Depth-first, with each parent before its children. Only summary tasks are descended
			/// into, so the children of a non-summary task are not listed.
			/// </summary>
			private static void PopulateFlatList(TasksCollection tasks, List<Task> list)
			{
				for (int i = 0, count = tasks.Count; i < count; i++)
				{
					Task task = tasks[i];

					list.Add(task);

					if (task.IsSummary)
					{
						PopulateFlatList(task.Tasks, list);
					}
				}
			}

			#endregion //FlatList

			#region DirtyList

			public override void DirtyList(bool dirtyEveryItem)
			{
				if (dirtyEveryItem)
				{
					// Dropping the cache makes the next Count or indexer read rebuild it after all
					// tasks are dirtied.
					this.flatList = null;

					this.tasks.DirtyAllTasks(false);
				}

				// Change and property notifications are raised whether or not every item was
				// dirtied.
				this.tasks.OnDataSourceChanged(null);
				this.tasks.NotifyPropChange(PropertyIds.Tasks);
			}

			#endregion //DirtyList

			#region Clear

			/// <summary>
			/// The cache is dropped along with the tasks so Count reads zero afterwards.
			/// </summary>
			public override void Clear()
			{
				this.flatList = null;

				this.tasks.Clear(TasksCollection.Notification.All, false, false);
			}

			#endregion //Clear

			#region Add

			public override int Add(object value)
			{
				// The returned index is the task's position in the flat list, taken before the insert
				// appends it after every task and its children.
				int childIndex = this.FlatList.Count;

				this.flatList = null;

				// Index -1 appends. A value that is not a Task reaches InsertHelper as null.
				this.tasks.InsertHelper(-1, value as Task, TasksCollection.Notification.All, false);

				return childIndex;
			}

			#endregion //Add		

			#region Count

			/// <summary>
			/// Counts all tasks at every summary level, not just root tasks.
			/// </summary>
			public override int Count
			{
				get
				{
					return this.FlatList.Count;
				}
			}

			#endregion //Count

			#region RemoveAt

			public override void RemoveAt(int index)
			{
				// The index is into the flat list, so the task is removed from the collection that
				// holds it, which is the root collection or a summary task's Tasks.
				Task task = this.FlatList[index];

				// The cache is dropped before removal so the next read reflects the change.
				this.flatList = null;

				RemoveFromHierarchy(this.tasks, task);
			}

			/// <summary>
			/// Walks the hierarchy as PopulateFlatList does and removes the task from the collection
			/// that holds it. Returns false when the task is not under these tasks.
			/// </summary>
			private static bool RemoveFromHierarchy(TasksCollection tasks, Task task)
			{
				for (int i = 0, count = tasks.Count; i < count; i++)
				{
					if (tasks[i] == task)
					{
						tasks.RemoveHelper(i, TasksCollection.Notification.All, false, false);
						return true;
					}

					if (tasks[i].IsSummary && RemoveFromHierarchy(tasks[i].Tasks, task))
						return true;
				}

				return false;
			}

			#endregion //RemoveAt		

			#region this[int index]

			/// <summary>
			/// Indexes the flattened, depth-first list rather than the root collection.
			/// </summary>
			public override object this[int index]
			{
				get
				{
					return this.FlatList[index];
				}
			}

			#endregion //this[int index]

			#region GetEnumerator

			public override System.Collections.IEnumerator GetEnumerator()
			{
				return ((System.Collections.IEnumerable)this.FlatList).GetEnumerator();
			}

			#endregion //GetEnumerator		
	
			#region Add_FullSynchronization
			/// <summary>
			/// Rows that arrive during a full synchronization are only collected here, keyed by Id.
			/// FullSynchronization inserts them into the hierarchy afterwards, once every row is
			/// known and a parent can be found whatever its position in the source.
			/// </summary>
			internal override void Add_FullSynchronization(object value)
			{
				// Cannot use the Add method because it inserts and shows as selected.
				// Instead, just simulate an insertion..
				if (null == this.pendingSyncList)
					this.pendingSyncList = new Dictionary<Guid, Task>();

				Task task = value as Task;
                // Task Ids must be unique within one synchronization, because Dictionary.Add
                // throws ArgumentException on a repeated key. The parent lookup in
                // FullSynchronization depends on this list being keyed by Id.
                this.pendingSyncList.Add(task.Id, task);
			}
			#endregion //Add_FullSynchronization

			#region PendingSyncList
			internal Dictionary<Guid, Task> PendingSyncList
			{
				get
				{
					return this.pendingSyncList;
				}
			}
			#endregion //PendingSyncList
		}

		#endregion //Data Members
	}

	/// <summary>
	/// Carries the date kind and target of a Task.Save call; SaveTask always sets
	/// SerializingToDataSource to true.
	/// </summary>
	internal class TasksDataBindingStreamingContext
	{
		#region Private/internal members

		internal DateTimeKind DateSerializationMode;
		internal bool SerializingToDataSource;
		#endregion	//Private/internal members

		#region Constructor
		internal TasksDataBindingStreamingContext(
			DateTimeKind	dateSerializationMode,
			bool			serializingToDataSource)
		{
			this.DateSerializationMode	= dateSerializationMode;
			this.SerializingToDataSource	= serializingToDataSource;
		}
		#endregion	//Constructor
	}

	#region TaskDataInitializedEventArgs
	/// <summary>
	/// Event arguments for the <see cref="UltraCalendarInfo.TaskDataInitialized"/> event.
	/// </summary>
	public class TaskDataInitializedEventArgs : System.EventArgs
	{
		#region Private Members
		private Task task;
		#endregion  // Private Members

		#region Constructor
		internal TaskDataInitializedEventArgs(Task task)
		{
			this.task = task;
		}
		#endregion

		#region Properties

		/// <summary>
		/// Returns the <see cref="Task"/> that was initialized.
		/// </summary>
		public Task Task
		{
			get
			{
				return this.task;
			}
		}
		#endregion Properties
	}
    #endregion //TaskDataInitializedEventArgs

    #region TaskDataErrorEventArgs
	/// <summary>
	/// Event arguments for the <see cref="UltraCalendarInfo.TaskDataError"/> event.
	/// </summary>
	public class TaskDataErrorEventArgs : DataErrorEventArgsBase
	{
		#region Private Members
		private Task task;

		/// <summary>
		/// Defaults to None until the constructor assigns the property that failed.
		/// </summary>
		private TasksDataBindingPropertyIds propertyId = TasksDataBindingPropertyIds.None;
		#endregion  // Private Members

		#region Constructor
		internal TaskDataErrorEventArgs(
			Task											    task,
			TasksDataBindingPropertyIds						    propertyId,
            bool                                                showMessageBox,
			string											    memberName,
            object												boundValue,
			string											    message
			)
			: base(showMessageBox, memberName, boundValue, message)
		{
			this.task = task;
			this.propertyId = propertyId;
		}
		#endregion

		#region Properties

		/// <summary>
		/// Returns the <see cref="Task"/> that was being initialized.
		/// </summary>
		public Task Task { get { return this.task; } }

		/// <summary>
		/// Returns the identifier of the schedule infomation being converted.
		/// </summary>
		public TasksDataBindingPropertyIds PropertyId { get { return this.propertyId; } }

		#endregion Properties
	}
    #endregion //TaskDataErrorEventArgs
} // namespace Infragistics.Win.UltraWinSchedule
