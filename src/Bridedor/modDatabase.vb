Imports System.Data.SQLite
Imports Nevron.UI.WinForm.Controls
Imports System.Windows.Forms
Imports App.Resources2

Namespace Bridedor
''' <summary>
''' Provides SQLite helpers that read into and write from list, combo and list-view controls, plus a
''' schema upgrade routine, all running over the shared conn field. None of these routines opens or
''' closes that connection, so it must already be open before any call. Most routines join the
''' caller's table, column and clause text into SQL, run it on a new command and dispose the command
''' afterwards. Text written by DBUpdate and DBSaveCombobox passes through DBFormatToSQL, and the
''' readers pass column values back through DBFormatFromSQL. UpdateApp moves the schema forward one
''' step at a time with DBGetVersion, DBGeneralNonQuery and DBSetVersion.
''' </summary>
Module modDatabase

    'Module-scoped connection object used by the database routines
    Public conn As SQLiteConnection

    'Returns the number of records in a given table
    Public Function DBEntryCount(ByVal strTable As String, ByVal strCountColumn As String, ByVal strWhereClause As String) As Integer
        ' The where clause follows the CachedText58 separator unchanged, so the caller supplies
        ' complete SQL for that part.
        Dim strQueryString As String = "SELECT COUNT(" & strCountColumn & ") FROM " & strTable & StringTable.CachedText58() & strWhereClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        Dim objReader As SQLiteDataReader

        objCommand.CommandText = strQueryString
        objReader = objCommand.ExecuteReader

        ' The loop keeps the last row's value, and the result stays 0, the Integer default, if no
        ' row comes back.
        While objReader.Read
            ' SQLite returns the count as a 64-bit value, which is narrowed to Integer here, so a
            ' count above Integer.MaxValue throws OverflowException.
            DBEntryCount = objReader.Item(0)
        End While

        objReader.Close()
        objReader = Nothing
        objCommand.Dispose()
        objCommand = Nothing
    End Function

    'Fills a given list box with records from a sql query
    Public Sub DBFillListbox(ByVal lst As NListBox, ByVal strTable As String, ByVal strColumns As String, ByVal strWhereClause As String, Optional ByVal blnTag As Boolean = False)
        Dim strQueryString As String = "SELECT " & strColumns & " FROM " & strTable
        strQueryString = strQueryString & StringTable.CachedText58() & strWhereClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        Dim objReader As SQLiteDataReader

        objCommand.CommandText = strQueryString
        objReader = objCommand.ExecuteReader

        ' The list is cleared only after the query has run, so a failing query leaves the old
        ' items in place.
        lst.Items.Clear()

        While objReader.Read
            ' A row whose first column equals the CachedText86 text is skipped and gets no item.
            If (objReader.Item(0) <> StringTable.CachedText86()) Then
                lst.Items.Add(DBFormatFromSQL(objReader.Item(0)))
                If (blnTag = True) Then
                    ' The new item is looked up again by its decoded text to set its Tag, so when
                    ' blnTag is True, strColumns must name at least two columns or Item(1) throws.
                    lst.Items(DBFormatFromSQL(objReader.Item(0))).Tag = objReader.Item(1)
                End If
            End If
        End While

        objCommand.Dispose()
        objCommand = Nothing
        objReader.Close()
        objReader = Nothing
    End Sub

    'Fills a listbox from a delimited text file
    Public Sub FillListBoxFromFile(ByVal strFile As String, ByVal lst As NListBox, Optional ByVal strDelimiter As String = "", Optional ByVal intArrPos As Integer = 0, Optional ByVal blnClearListFirst As Boolean = False, Optional ByVal blnEncrypted As Boolean = False)

        Dim strCurrentLineArray() As String
        Dim strValueToAddToList As String

        ' The wait cursor stays on while the file is read and is switched off again after the
        ' reader is closed.
        System.Windows.Forms.Application.UseWaitCursor = True

        If blnClearListFirst = True Then
            lst.Items.Clear()
        End If

        ' A missing file is created empty, so the loop reads nothing and the list keeps whatever
        ' it already held.
        If System.IO.File.Exists(strFile) = False Then
            System.IO.File.CreateText(strFile).Close()
        End If

        Dim objStreamReader As New System.IO.StreamReader(strFile)
        Dim strLineOfText As String = objStreamReader.ReadLine()

        Do While Not strLineOfText Is Nothing
            ' Lines are trimmed first, so a line of only spaces counts as blank and is skipped.
            strLineOfText = strLineOfText.Trim

            If strLineOfText.Length > 0 Then
                If strDelimiter <> StringTable.CachedText86() Then
                    'use the delimiter to find the correct string within the line and add it to the list
                    strCurrentLineArray = strLineOfText.Split(strDelimiter)
                    ' A line with fewer fields than intArrPos + 1 throws IndexOutOfRangeException.
                    ' For example, "a,b,c" with a comma delimiter and intArrPos 1 adds "b".
                    strValueToAddToList = strCurrentLineArray(intArrPos)
                Else
                    strValueToAddToList = strLineOfText
                End If

                ' Values already in the list are not added again, whether they came from this file
                ' or were there before.
                If (lst.Items.IndexOf(strValueToAddToList) = -1) Then
                    lst.Items.Add(strValueToAddToList)
                End If
            End If
            strLineOfText = objStreamReader.ReadLine()
        Loop

        ' Nothing is left selected after the fill.
        lst.SelectedIndex = -1

        objStreamReader.Close()
        objStreamReader = Nothing
        System.Windows.Forms.Application.UseWaitCursor = False
    End Sub

    'Insert database record
    Public Sub DBInsert(ByVal strTable As String, ByVal strColumnsString As String, ByVal strValuesString As String, Optional ByVal strParameter1 As Byte() = Nothing, Optional ByVal strParameter2 As Byte() = Nothing, Optional ByVal blnDontUseValues As Boolean = False)
        ' When blnDontUseValues is True, strValuesString follows the column list without the "
        ' values(" prefix or the C_dBp suffix, so the caller supplies that whole tail.
        Dim strQueryString As String = "INSERT INTO " & strTable & gC_SingleSpace & "(" & strColumnsString & gC_B
        If blnDontUseValues = False Then
            strQueryString = strQueryString & " values("
        End If

        strQueryString = strQueryString & strValuesString

        If Not blnDontUseValues Then
            strQueryString = strQueryString & C_dBp
        End If
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        objCommand.CommandText = strQueryString

        ' Each blob is bound under its gC_At1 or gC_At2 name only when it is supplied, so the
        ' values text must use the same names.
        If Not strParameter1 Is Nothing Then
            objCommand.Parameters.AddWithValue(gC_At1, strParameter1)
        End If
        If Not strParameter2 Is Nothing Then
            objCommand.Parameters.AddWithValue(gC_At2, strParameter2)
        End If

        objCommand.ExecuteNonQuery()
        objCommand.Dispose()
        objCommand = Nothing
    End Sub

    'Update database record
    Public Sub DBUpdate(ByVal strTable As String, ByVal strColumnsDelimeted As String, ByVal strValuesDelimeted As String, ByVal strWhereClause As String, Optional ByVal strParameter1 As Byte() = Nothing, Optional ByVal strParameter2 As Byte() = Nothing)
        ' Columns and values are split on the same separator and paired by index, so the values
        ' text needs at least as many entries as the columns text or the loop throws
        ' IndexOutOfRangeException.
        Dim strColumnsArray() As String = Split(strColumnsDelimeted, StringTable.CachedText71())
        Dim strValuesArray() As String = Split(strValuesDelimeted, StringTable.CachedText71())
        ' Every assignment is the trimmed column, gC_Eq, the value escaped by DBFormatToSQL, then
        ' gC_Qt. With three columns, the first is written here and the loop adds the other two,
        ' each after ", ".
        Dim strQueryString As String = "UPDATE " & strTable & " SET " & Trim(strColumnsArray(0)) & gC_Eq & DBFormatToSQL(Trim(strValuesArray(0))) & gC_Qt

        For n As Integer = 1 To UBound(strColumnsArray)
            strQueryString = strQueryString & ", " & Trim(strColumnsArray(n)) & gC_Eq & DBFormatToSQL(Trim(strValuesArray(n))) & gC_Qt
        Next
        strQueryString = strQueryString & StringTable.CachedText58() & strWhereClause

        Dim objCommand As SQLiteCommand = conn.CreateCommand

        If Not strParameter1 Is Nothing Then
            ' When a blob is supplied, each gC_At1BREAK text in the built statement becomes
            ' gC_At1, turning that spot into the bound parameter.
            strQueryString = Replace(strQueryString, gC_At1BREAK, gC_At1)
            objCommand.Parameters.AddWithValue(gC_At1, strParameter1)
        End If

        If Not strParameter2 Is Nothing Then
            strQueryString = Replace(strQueryString, gC_At2BREAK, gC_At2)
            objCommand.Parameters.AddWithValue(gC_At2, strParameter2)
        End If
        ' The command text is set only after both replacements, so it carries the final parameter
        ' names.
        objCommand.CommandText = strQueryString

        objCommand.ExecuteNonQuery()
        objCommand.Dispose()
        objCommand = Nothing
    End Sub

    'Delete a database record or records
    Public Sub DBDelete(ByVal strTable As String, ByVal strWhereClause As String)
        Dim strQueryString As String = "DELETE FROM " & strTable
        ' The save routines below pass CachedText86 as this clause.
        strQueryString = strQueryString & StringTable.CachedText58() & strWhereClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        objCommand.CommandText = strQueryString
        objCommand.ExecuteNonQuery()
        objCommand.Dispose()
    End Sub

    'Used to format a string before adding it to the database.
    Public Function DBFormatToSQL(ByVal strFormatString As String) As String
        ' DBFormatFromSQL undoes these three substitutions in the same order.
        strFormatString = Replace(strFormatString, gC_SngQuot, gC_APOSTROPHE)
        strFormatString = Replace(strFormatString, gC_Qt, gC_BAR)
        strFormatString = Replace(strFormatString, StringTable.CachedText71(), gC_CAR)
        Return strFormatString
    End Function

    'Use to format a string from the database into a normal string
    Public Function DBFormatFromSQL(ByVal strFormatString As String) As String
        strFormatString = Replace(strFormatString, gC_APOSTROPHE, gC_SngQuot)
        strFormatString = Replace(strFormatString, gC_BAR, gC_Qt)
        strFormatString = Replace(strFormatString, gC_CAR, StringTable.CachedText71())
        Return strFormatString
    End Function

    'Get a value form the database
    Public Function DBGetValue(ByVal strTable As String, ByVal strColumn As String, ByVal strWhereClause As String, Optional ByVal strDefaultValue As String = "") As String
        Dim strQueryString As String = "SELECT " & strColumn & " FROM " & strTable & StringTable.CachedText58() & strWhereClause
        ' The default is returned when no row comes back or when the last row's value is NULL.
        ' When several rows match, the last one wins.
        Dim strReturn As String = strDefaultValue
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        objCommand.CommandText = strQueryString
        Dim objReader As SQLiteDataReader = objCommand.ExecuteReader

        While objReader.Read
            If TypeOf (objReader.Item(0)) Is DBNull Then
                strReturn = strDefaultValue
            Else
                ' A non-null value is converted to String before decoding, so numeric columns come
                ' back as text.
                strReturn = DBFormatFromSQL(objReader.Item(0))
            End If
        End While

        DBGetValue = strReturn
        objCommand.Dispose()
        objReader.Close()
        objReader = Nothing
        objCommand = Nothing
    End Function

    'Fill a combo box with records from the database
    Public Sub DBFillCombobox(ByVal cbo As NComboBox, ByVal strTable As String, ByVal strColumns As String, ByVal strWhereClause As String, ByVal blnTag As Boolean)
        Dim strQueryString As String = "SELECT " & strColumns & " FROM " & strTable
        strQueryString = strQueryString & StringTable.CachedText58() & strWhereClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        Dim objReader As SQLiteDataReader

        objCommand.CommandText = strQueryString
        objReader = objCommand.ExecuteReader

        cbo.Items.Clear()

        While objReader.Read
            ' As in DBFillListbox, rows whose first column equals CachedText86 are skipped. Here
            ' blnTag must be passed explicitly.
            If (objReader.Item(0) <> StringTable.CachedText86()) Then
                cbo.Items.Add(DBFormatFromSQL(objReader.Item(0)))
                If (blnTag = True) Then
                    cbo.Items(DBFormatFromSQL(objReader.Item(0))).Tag = objReader.Item(1)
                End If
            End If
        End While

        objCommand.Dispose()
        objCommand = Nothing
        objReader.Close()
        objReader = Nothing
    End Sub

    'Saves the combobox items to the database
    Public Sub DBSaveCombobox(ByVal cbo As NComboBox)

        ' The delete runs before the transaction begins, so it is applied even if a later insert
        ' fails.
        DBDelete(gC_apptbl, StringTable.CachedText86())

        Dim sql As String
        Dim cmd As SQLiteCommand

        ' All inserts share this one transaction and are written together at the commit.
        Dim tr = conn.BeginTransaction()

        cmd = conn.CreateCommand
        sql = "insert into " & gC_apptxt & " (" & gC_apptxt & ") values (:" & gC_apptxt & ")"

        ' One parameter object is reused for every row, and only its value changes between
        ' executions.
        Dim param As SQLiteParameter = New SQLiteParameter(gC_apptxt)
        cmd.Parameters.Add(param)
        cmd.CommandText = sql

        For n As Integer = 0 To cbo.Items.Count - 1
            ' Items are escaped with DBFormatToSQL, so reading them back through DBFormatFromSQL
            ' restores the original text. Three items give three inserts and one commit.
            param.Value = DBFormatToSQL(cbo.Items(n).ToString)
            cmd.ExecuteNonQuery()
        Next

        tr.Commit()

        cmd.Dispose()

    End Sub

    'Fill a listview given database
    Public Sub DBFillListView(ByVal lst As NListView, ByVal strTable As String, ByVal strColumns As String, ByVal strWhereClause As String, ByVal intColumnCount As Integer, Optional ByVal strOrderByClause As String = "")
        Dim strQueryString As String = "SELECT " & strColumns & " FROM " & strTable
        strQueryString = strQueryString & StringTable.CachedText58() & strWhereClause
        ' The order clause is appended after its own CachedText58 separator, following the where
        ' clause.
        strQueryString = strQueryString & StringTable.CachedText58() & strOrderByClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        Dim objReader As SQLiteDataReader

        objCommand.CommandText = strQueryString
        objReader = objCommand.ExecuteReader

        lst.Items.Clear()

        While objReader.Read
            ' The displayed text is decoded, but Name keeps the stored form, so key lookups on the
            ' list view must use the stored text.
            Dim aListItem As New ListViewItem(DBFormatFromSQL(objReader.Item(0).ToString))
            aListItem.Name = objReader.Item(0).ToString

            ' intColumnCount includes the first column, so 3 adds columns 1 and 2 as sub-items,
            ' which stay undecoded. It must not exceed the number of selected columns.
            For i As Integer = 1 To intColumnCount - 1
                aListItem.SubItems.Add(objReader.Item(i).ToString)
            Next

            lst.Items.Add(aListItem)
        End While

        objCommand.Dispose()
        objCommand = Nothing
        objReader.Close()
        objReader = Nothing
    End Sub

    'Saves the listbox items to the database
    Public Sub DBSaveListbox(ByVal lst As System.Windows.Forms.ListBox)
        ' Unlike DBSaveCombobox, items here are stored as they are, without DBFormatToSQL.
        DBDelete(gC_LSTDB, StringTable.CachedText86())

        Dim tr = conn.BeginTransaction()

        Dim cmd As SQLiteCommand = conn.CreateCommand

        ' The parameter has no name and is the only one on the command, and its value is replaced
        ' for each item.
        Dim param As SQLiteParameter = New SQLiteParameter()
        Dim sql As String = "insert into " & gC_LSTDB & " (" & gC_LSTDB & ") values (:" & gC_LSTDB & ")"
        cmd.CommandText = sql
        cmd.Parameters.Add(param)

        For i As Long = 0 To lst.Items.Count - 1
            param.Value = lst.Items.Item(i)
            cmd.ExecuteNonQuery()
        Next

        tr.Commit()
        cmd.Dispose()

    End Sub

    ' Returns an ArrayList filled with a recordset for a given field. If more than one field is supplied, the first two values are joined together
    Public Function DBFillArrayList(ByVal strTable As String, ByVal strColumn As String, ByVal strWhereClause As String) As ArrayList
        ' Assigning to the function name makes this ArrayList the return value, filled row by row
        ' below.
        DBFillArrayList = New ArrayList
        Dim strQueryString As String = "SELECT " & strColumn & " FROM " & strTable & StringTable.CachedText58() & strWhereClause
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        Dim objReader As SQLiteDataReader
        Dim strArrayListItem As String

        objCommand.CommandText = strQueryString
        objReader = objCommand.ExecuteReader

        While objReader.Read
            ' The first column is converted to String, so a NULL there throws
            ' InvalidCastException.
            strArrayListItem = objReader.Item(0)
            ' Only the first two columns are used. Selecting three columns gives the first, then
            ' CachedText25, then the second, and the third is ignored.
            If objReader.FieldCount > 1 Then
                'Theres more than 1 filed in the query, join it together
                strArrayListItem = strArrayListItem & StringTable.CachedText25() & objReader.Item(1)
            End If
            DBFillArrayList.Add(strArrayListItem)
        End While

        objReader.Close()
        objReader = Nothing
        objCommand.Dispose()
        objCommand = Nothing
    End Function

    'This routine was created to update app database information prior to release versions
    'so pre versions in the same version are compatible with the next release version
    Public Sub UpdateApp()
        'Deal with upgraded differently as it won't be found unless it's updated correctly
        If My.Settings.setUpgraded = False Then
            ' Settings from an earlier install are carried over once, and the saved flag stops
            ' this from running on later starts.
            My.Settings.Upgrade()
            My.Settings.setUpgraded = True
            My.Settings.Save()
        End If

        Dim strSQLCode As String

        ' If the first script fails, the error is only traced and the version stays 0, so the step
        ' runs again on the next call.
        If DBGetVersion() = 0 Then

            Trace.TraceInformation(C_IntegerUpdateApp)

            strSQLCode = C_VersionOnetoTwoSQL
            Try
                DBGeneralNonQuery(strSQLCode)
                DBSetVersion(1)
            Catch ex As Exception
                Trace.TraceInformation(C_DBUpdateerror & ex.Message)
            End Try
        End If

        ' The version is read again here, so a database at 0 moves through both steps in one call,
        ' from 0 to 1 and then to 2. This step has no handler, so its failure propagates and
        ' leaves the version at 1.
        If DBGetVersion() = 1 Then

            Trace.TraceInformation(C_IntegerUpdateApp)

            strSQLCode = C_VersionTwotoThreeSQL
            DBGeneralNonQuery(strSQLCode)
            DBSetVersion(2)
        End If

    End Sub

    'A general purpose command for NonQuery routings that aren't updates inserts or connects
    Public Sub DBGeneralNonQuery(ByVal strQueryString As String)
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        objCommand.CommandText = strQueryString
        ' The text runs as given, with no parameters and no transaction.
        objCommand.ExecuteNonQuery()
        objCommand.Dispose()
    End Sub

    'Find out the version of the database
    Public Function DBGetVersion() As Integer
        ' The result is 0 when the query returns no row, and the last row wins when there are
        ' several.
        Dim intID As Integer = 0
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        objCommand.CommandText = C_gettablecountSQL
        Dim objReader As SQLiteDataReader = objCommand.ExecuteReader

        While objReader.Read
            intID = objReader.Item(0)
        End While

        objCommand.Dispose()
        objCommand = Nothing
        objReader.Close()
        objReader = Nothing

        DBGetVersion = intID
    End Function

    ' Set the database version
    Public Sub DBSetVersion(ByVal intNewVersion As Integer)
        Dim objCommand As SQLiteCommand = conn.CreateCommand
        ' The number is appended directly to the end of C_settablecountSQL, so that text must end
        ' where the value belongs.
        objCommand.CommandText = C_settablecountSQL & intNewVersion
        objCommand.ExecuteNonQuery()
        objCommand.Dispose()
    End Sub

End Module
End Namespace
