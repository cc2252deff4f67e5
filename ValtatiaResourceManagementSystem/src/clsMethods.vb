' Stateless shared helpers: a test of whether a SQL Server connection string can connect,
' splitting such a string into a SQLServerProperties, parsing text to numbers with zero on
' failure, weekday and week-number date arithmetic, and loading a file into a byte array. No
' method keeps state, so they can be called in any order.
Imports System.Data.SqlClient
Imports System.IO

Public Class clsMethods

    ''' <summary>
    ''' Returns True only if the connection opens with the given string plus a 20-second connection
    ''' timeout; any exception while building or opening it yields False.
    ''' </summary>
    Public Shared Function ConnectToDatabase(strConnectionString As String) As Boolean

        Dim con As SqlConnection = Nothing

        Try

            con = New SqlConnection(strConnectionString & ";Connection Timeout=20")

            con.Open()

        Catch ex As Exception
            Return False
        Finally
            If con IsNot Nothing Then
                con.Dispose()
                con.Close()
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Splits the string on semicolons and keeps each segment containing Data Source, Initial
    ''' Catalog, User ID or Password, the last match winning. Each kept segment is split on equals
    ''' signs and element 1 is taken, so "Password=a=b" gives "a".
    ''' </summary>
    Public Shared Function ExtractServerConnectionString(strConn As String) As SQLServerProperties

        Dim objSQLServerProperties As New SQLServerProperties()
        Dim serverArr() As String

        Dim databaseArr() As String
        Dim usernameArr() As String
        Dim passwordArr() As String
        Dim dataSourceString As String
        Dim databaseString As String
        Dim usernameString As String
        Dim passwordString As String

        Try
            serverArr = Split(strConn, ";")
            For count As Integer = 0 To serverArr.Length - 1

                If InStr(serverArr(count), "Data Source") > 0 Then
                    dataSourceString = serverArr(count)
                ElseIf InStr(serverArr(count), "Initial Catalog") > 0 Then
                    databaseString = serverArr(count)
                ElseIf InStr(serverArr(count), "User ID") > 0 Then
                    usernameString = serverArr(count)
                ElseIf InStr(serverArr(count), "Password") > 0 Then
                    passwordString = serverArr(count)
                End If

            Next

            ' A missing key or a segment without an equals sign leaves no element 1, so the
            ' indexing throws; the Catch then shows a message box and the function ends without a
            ' Return, yielding Nothing.
            serverArr = Split(dataSourceString, "=")
            databaseArr = Split(databaseString, "=")
            usernameArr = Split(usernameString, "=")
            passwordArr = Split(passwordString, "=")

            objSQLServerProperties.ServerName = serverArr(1)
            objSQLServerProperties.DatabaseName = databaseArr(1)
            objSQLServerProperties.Username = usernameArr(1)
            objSQLServerProperties.Password = passwordArr(1)

            Return objSQLServerProperties

        Catch ex As Exception
            MessageBox.Show("clsGeneralMethods - ExtractServerConnectionString - " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Decimal.Parse uses the current culture; anything it rejects gives zero, so "12.5" gives 12.5
    ''' and "abc" gives 0.
    ''' </summary>
    Public Shared Function ConvertToDecimal(ByVal strValue) As Decimal

        Dim dbCovertedValue As Decimal = 0.0

        Try
            dbCovertedValue = Decimal.Parse(strValue)
        Catch ex As Exception
            dbCovertedValue = Decimal.Zero
        End Try

        Return dbCovertedValue

    End Function

    ''' <summary>
    ''' Integer.Parse rejects a decimal point or an out-of-range value, and both return 0.
    ''' </summary>
    Public Shared Function ConvertToInteger(ByVal strValue) As Integer

        Dim intCovertedValue As Integer = 0

        Try
            intCovertedValue = Integer.Parse(strValue)
        Catch ex As Exception
            intCovertedValue = 0
        End Try

        Return intCovertedValue

    End Function

    ''' <summary>
    ''' Counts Monday-to-Friday days with both ends included: Friday to the next Monday gives Days =
    ''' 3, four days visited, two counted. Days drops any part day, and a start after the end
    ''' returns 0.
    ''' </summary>
    Public Shared Function GetTotalWorkingDays(startDate As Date, endDate As Date) As Integer

        Dim totalWorkingDays As Integer = 0
        Dim totalCalendarDays As Integer = (endDate - startDate).Days
        'Check if start date is higher than end date
        If startDate > endDate Then
            Return 0
        End If
        'Check every day between start date and end date for working days
        For iDay As Integer = 0 To totalCalendarDays
            Dim currentDayOfWeek As DayOfWeek = startDate.AddDays(iDay).DayOfWeek
            If Not (currentDayOfWeek = DayOfWeek.Saturday OrElse currentDayOfWeek = DayOfWeek.Sunday) Then
                totalWorkingDays += 1
            End If
        Next

        Return totalWorkingDays

    End Function

    Public Shared Function GetISOWeekOfYear(dt As Date) As Integer
        Dim invariantCulture As Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim cultureCalendar As Globalization.Calendar = invariantCulture.Calendar
        Dim weekRule As Globalization.CalendarWeekRule = Globalization.CalendarWeekRule.FirstFourDayWeek
        Dim firstDayOfWeek As DayOfWeek = DayOfWeek.Monday
        Dim currentDayOfWeek As DayOfWeek = cultureCalendar.GetDayOfWeek(dt)
        ' Monday to Wednesday are moved three days forward, to Thursday to Saturday of the same
        ' week, before counting with Monday-start weeks and the FirstFourDayWeek rule.
        If (currentDayOfWeek >= DayOfWeek.Monday AndAlso currentDayOfWeek <= DayOfWeek.Wednesday) Then
            dt = dt.AddDays(3)
        End If
        Return cultureCalendar.GetWeekOfYear(dt, weekRule, firstDayOfWeek)

    End Function

    ''' <summary>
    ''' DayOfWeek runs Sunday = 0 to Saturday = 6, so this gives dayToGet in the Sunday-to-Saturday
    ''' week before startingDate's week: from Wednesday (3), Friday (5) gives -7 + 2 = -5 days.
    ''' </summary>
    Public Shared Function GetPreviousWeekDayDate(startingDate As Date, dayToGet As DayOfWeek) As Date

        Return startingDate.AddDays(-7 + (dayToGet - startingDate.DayOfWeek))

    End Function

    ''' <summary>
    ''' The length comes from FileInfo before the file is opened, and exactly that many bytes are
    ''' read; Using closes the stream even if reading throws.
    ''' </summary>
    Public Shared Function ReadFile(strPath As String) As Byte()
        Dim bytFile As Byte() = Nothing

        Dim file As New IO.FileInfo(strPath)
        Dim numBytes As Long = file.Length

        Using fileStream As New IO.FileStream(strPath, IO.FileMode.Open, IO.FileAccess.Read)

            Dim binaryReader As New BinaryReader(fileStream)

            bytFile = binaryReader.ReadBytes(numBytes)

        End Using

        Return bytFile

    End Function

End Class
