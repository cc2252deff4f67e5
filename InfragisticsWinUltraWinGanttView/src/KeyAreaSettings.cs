using System;
using System.Runtime.Serialization;
using System.ComponentModel;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinGanttView;

namespace Infragistics.Win.UltraWinGanttView
{
    #region KeyAreaSettings

    /// <summary>
    /// Represents the settings associated with key areas.
    /// </summary>
    [Serializable()]
    public class KeyAreaSettings : SubObjectBaseWithAppearanceManager
	{
		#region Constants

		/// <summary>
		/// Both margins are 0.1 inch converted to pixels once, when the type is first initialized.
		/// On a 96-DPI screen that is 9.6 pixels before conversion to an int.
		/// </summary>
		internal static readonly int leftRightMargin = DrawUtility.InchesToPixels (0.1f, true);
        internal static readonly int topBottomMargin = DrawUtility.InchesToPixels(0.1f, true);

		#endregion Constants

		#region Constructors

		/// <summary>
		/// Internal, so only this assembly creates the settings. The base class receives the
		/// collection that the appearance slots are drawn from.
		/// </summary>
		internal KeyAreaSettings(AppearancesCollection appearances) : base(appearances)
		{
		}

        #region SerializableConstructors

        /// <summary>
        /// Initializes a new instance of the <see cref="KeyAreaSettings"/> class during de-serialization.
        /// </summary>
        /// <param name="info">Contains the information that is required to serialize the <see cref="KeyAreaSettings"/>.</param>
        /// <param name="context">Describes the source and destination of the serialized stream.</param> 
        protected KeyAreaSettings(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }

        #endregion // SerializableConstructors

        #endregion //Constructors

        #region Base Class Overrides

        /// <summary>
        /// Returns or sets the appearance for key areas.
        /// </summary>
        [LocalizedDescription("LD_KeyAreaSettings_P_Appearance")]
        [LocalizedCategory("LC_Appearance")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public AppearanceBase Appearance
        {
            // Slot 0 is the position of KeyAreaSettingsPropertyIds.Appearance in
            // AppearanceManagerPropIds. The getter, setter, HasAppearance,
            // ShouldSerializeAppearance and ResetAppearance all rely on that index.
            get { return this.AppearanceManager.GetAppearance(0); }
            set { this.AppearanceManager.SetAppearance(0, value); }
        }

        /// <summary>
        /// Read-only: Returns whether an <see cref="Appearance"/> object exists.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool HasAppearance
        {
            get { return this.AppearanceManager.HasAppearance(0); }
        }

        /// <summary>
        /// Called to determine where to serialize <see cref="Appearance"/> property.
        /// </summary>
        /// <returns>Returns true of the property needs to be serialized, else false.</returns>
        protected internal bool ShouldSerializeAppearance()
        {
            return this.AppearanceManager.ShouldSerializeAppearance(0);
        }

        /// <summary>
        /// Removes the <see cref="Appearance"/>
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAppearance()
        {
            this.AppearanceManager.ResetAppearance(0);
        }

        /// <summary>
        /// Returns an array of enums that contains the list of properties.
        /// </summary>
        protected override Enum[] AppearanceManagerPropIds
        {
            get
            {
                // The order of this array fixes each appearance's slot index. Any id added later
                // must go after Appearance so it keeps index 0. A new array is built on every
                // read.
                return new Enum[]
					{
						KeyAreaSettingsPropertyIds.Appearance
					};
            }
        }

        /// <summary>
        /// Resets the properties to their default values.
        /// </summary>
        public override void Reset()
        {
            base.Reset();
        }

        /// <summary>
        /// Returns true if any properties are set to non-default values.
        /// </summary>
		public override bool ShouldSerialize()
		{
			return base.ShouldSerialize();
		}

        #endregion //Base Class Overrides

    }
	#endregion // KeyAreaSettings
}
