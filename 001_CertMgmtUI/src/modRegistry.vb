Imports Microsoft.Win32

''' <summary>
''' Keeps window layout and single settings between runs in the current user's registry, under
''' Software\[company]\CertMgmt, one subkey a form (and a subkey a grid below it).
''' </summary>
Module modRegistry

    ''' <summary>
    ''' Every key this module opens lies below Software, the company name and this segment, so all
    ''' settings of this application share one branch of the current user's hive.
    ''' </summary>
    Private Const strAppKey As String = "CertMgmt"

    ''' <summary>
    ''' CreateSubKey opens the key if it exists and makes it if not, so a first run gets a new empty
    ''' key rather than Nothing. Each caller disposes the key through Using. Example: subkey
    ''' "frmA\grid1" gives Software\&lt;company&gt;\CertMgmt\frmA\grid1, and "" gives the
    ''' application key itself.
    ''' </summary>
    Private Function fcnOpenKey(ByVal strSubKey As String) As RegistryKey
        Dim strPath As String = "Software\" & strCompanyName & "\" & strAppKey
        If strSubKey.Length > 0 Then strPath &= "\" & strSubKey
        Return Registry.CurrentUser.CreateSubKey(strPath)
    End Function

    ''' <summary>
    ''' A missing or non-numeric value returns False and leaves iValue as it was, so the caller
    ''' keeps its current setting. CInt then rounds a fractional value and throws on one beyond
    ''' Integer range; the callers' Try blocks log that.
    ''' </summary>
    Private Function fcnReadInt(ByVal regKey As RegistryKey, ByVal strName As String, ByRef iValue As Integer) As Boolean
        Dim objValue As Object = regKey.GetValue(strName)
        If IsNothing(objValue) OrElse Not IsNumeric(objValue) Then Return False
        iValue = CInt(objValue)
        Return True
    End Function

    Public Sub subSaveFormInfo(ByVal frm As Form)
        Try
            Using regKey As RegistryKey = fcnOpenKey(frm.Name)
                ' A maximized or minimized form reports its screen-filling or hidden bounds, so
                ' RestoreBounds is saved instead, and the normal-size rectangle is what comes back
                ' on the next load.
                Dim rectBounds As Rectangle = If(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
                regKey.SetValue("Left", rectBounds.Left)
                regKey.SetValue("Top", rectBounds.Top)
                regKey.SetValue("Width", rectBounds.Width)
                regKey.SetValue("Height", rectBounds.Height)
                ' A minimized form is saved as 0, so it reopens at its normal size rather than
                ' minimized.
                regKey.SetValue("Maximized", If(frm.WindowState = FormWindowState.Maximized, 1, 0))
            End Using
        Catch ex As Exception
            logger.Error("Error saving form information: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subLoadFormInfo(ByVal frm As Form)
        Dim iLeft, iTop, iWidth, iHeight, iMaximized As Integer
        Try
            Using regKey As RegistryKey = fcnOpenKey(frm.Name)
                ' The plain And runs all four reads even after one fails, and the bounds are set
                ' only when all four are present and numeric. Manual start position keeps the form
                ' from placing itself over the saved bounds.
                If fcnReadInt(regKey, "Left", iLeft) And fcnReadInt(regKey, "Top", iTop) And _
                   fcnReadInt(regKey, "Width", iWidth) And fcnReadInt(regKey, "Height", iHeight) Then
                    frm.StartPosition = FormStartPosition.Manual
                    frm.Bounds = New Rectangle(iLeft, iTop, iWidth, iHeight)
                End If
                ' This runs after the bounds are set, so a form restored maximized returns to the
                ' saved rectangle when it is un-maximized.
                If fcnReadInt(regKey, "Maximized", iMaximized) AndAlso iMaximized = 1 Then frm.WindowState = FormWindowState.Maximized
            End Using
        Catch ex As Exception
            logger.Error("Error loading form information: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subSaveFormSplitter(ByVal frm As Form, ByVal splitter As SplitContainer)
        Try
            Using regKey As RegistryKey = fcnOpenKey(frm.Name)
                ' The distance is stored under the splitter's own name in the form's key, next to
                ' Left, Top, Width, Height and Maximized, so a splitter with one of those names
                ' would overwrite them.
                regKey.SetValue(splitter.Name, splitter.SplitterDistance)
            End Using
        Catch ex As Exception
            logger.Error("Error saving splitter: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subLoadFormSplitter(ByVal frm As Form, ByVal splitter As SplitContainer)
        Dim iDistance As Integer
        Try
            Using regKey As RegistryKey = fcnOpenKey(frm.Name)
                If fcnReadInt(regKey, splitter.Name, iDistance) Then splitter.SplitterDistance = iDistance
            End Using
        Catch ex As Exception
            logger.Error("Error loading splitter: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subSaveGridInfo(ByVal frm As Form, ByVal grid As DataGridView)
        Try
            ' Each grid gets its own subkey below the form's key, holding one "<column>_Width" and
            ' one "<column>_DisplayIndex" value for each column.
            Using regKey As RegistryKey = fcnOpenKey(frm.Name & "\" & grid.Name)
                For Each column As DataGridViewColumn In grid.Columns
                    regKey.SetValue(column.Name & "_Width", column.Width)
                    regKey.SetValue(column.Name & "_DisplayIndex", column.DisplayIndex)
                Next
            End Using
        Catch ex As Exception
            logger.Error("Error saving grid information: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subLoadGridInfo(ByVal frm As Form, ByVal grid As DataGridView)
        Dim iValue As Integer
        ' Keyed by the saved display index, so the loop after the read applies the indexes in
        ' ascending order whatever the column order in the grid.
        Dim lstOrder As New SortedList(Of Integer, DataGridViewColumn)
        Try
            Using regKey As RegistryKey = fcnOpenKey(frm.Name & "\" & grid.Name)
                For Each column As DataGridViewColumn In grid.Columns
                    If fcnReadInt(regKey, column.Name & "_Width", iValue) Then column.Width = iValue
                    ' When two columns saved the same index, only the first one found is ordered,
                    ' since SortedList.Add would throw on the repeated key.
                    If fcnReadInt(regKey, column.Name & "_DisplayIndex", iValue) AndAlso Not lstOrder.ContainsKey(iValue) Then lstOrder.Add(iValue, column)
                Next
            End Using
            ' Placed from the lowest saved position up, so each column lands where it was.
            For Each kvp As KeyValuePair(Of Integer, DataGridViewColumn) In lstOrder
                ' An index at or past the column count is skipped. Example: three columns saved at
                ' 0, 2 and 5 get 0 and 2 set, and the third keeps its current place.
                If kvp.Key < grid.Columns.Count Then kvp.Value.DisplayIndex = kvp.Key
            Next
        Catch ex As Exception
            logger.Error("Error loading grid information: " & frm.Name, ex)
        End Try
    End Sub

    Public Sub subSaveKeyValue(ByVal strKey As String, ByVal strValue As String)
        Try
            ' An empty subkey opens the application key itself, so single settings sit beside the
            ' per-form subkeys.
            Using regKey As RegistryKey = fcnOpenKey("")
                regKey.SetValue(strKey, strValue)
            End Using
        Catch ex As Exception
            logger.Error("Error saving value: " & strKey, ex)
        End Try
    End Sub

    ''' <summary>Returns "" when nothing is saved under the key yet.</summary>
    Public Function fcnLoadKeyValue(ByVal strKey As String) As String
        Try
            Using regKey As RegistryKey = fcnOpenKey("")
                ' Convert.ToString turns whatever type was stored into text, and the "" default
                ' covers a name never saved.
                Return Convert.ToString(regKey.GetValue(strKey, ""))
            End Using
        Catch ex As Exception
            logger.Error("Error loading value: " & strKey, ex)
            ' A registry failure also returns "", so a caller cannot tell a failed read from a
            ' value that was never saved.
            Return ""
        End Try
    End Function

End Module
