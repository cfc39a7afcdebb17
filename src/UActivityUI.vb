Imports System.IO

''' <summary>
''' The display of a word-list activity: word list files, their words, the page image and the
''' activity's property grid.
''' </summary>
Public Class UActivityUI : Inherits UserControl

    Private m_strModuleName As String = "UActivityUI"
    Private _strFolder As String = String.Empty

    Public WordList As New CWordList
    Public WordListDataSet As New DataSet
    Public BlockClickEvents As Boolean

    Public Event LoadActivityWordList(ByVal sender As Object, ByVal e As LoadActivityWordListEventArgs)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Remembers the folder and lists the names of its *.xml files, sorted.
    ''' </summary>
    Public Sub ShowFiles(ByVal strFolder As String)
        Try
            _strFolder = strFolder
            lstFiles.Items.Clear()
            lstFiles.Items.AddRange(GetWordListNames(strFolder))
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The names of the folder's *.xml word list files, sorted; none when the folder is missing.
    ''' </summary>
    Public Shared Function GetWordListNames(ByVal strFolder As String) As String()
        If String.IsNullOrEmpty(strFolder) OrElse Not Directory.Exists(strFolder) Then Return New String() {}
        Dim arrNames() As String = Directory.GetFiles(strFolder, "*.xml")
        For i As Integer = 0 To arrNames.Length - 1
            arrNames(i) = Path.GetFileName(arrNames(i))
        Next
        Array.Sort(arrNames, StringComparer.OrdinalIgnoreCase)
        Return arrNames
    End Function

    ''' <summary>
    ''' Lists the files of the folder last given to ShowFiles again, keeping the selected entry
    ''' selected without loading it again.
    ''' </summary>
    Public Sub RefreshFiles()
        Dim blnBlock As Boolean = BlockClickEvents
        Try
            Dim objSelected As Object = lstFiles.SelectedItem
            BlockClickEvents = True
            ShowFiles(_strFolder)
            If objSelected IsNot Nothing Then lstFiles.SelectedIndex = lstFiles.Items.IndexOf(objSelected)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        Finally
            BlockClickEvents = blnBlock
        End Try
    End Sub

    ''' <summary>
    ''' Selects the entry matching strName (a full path or a file name), which loads it.
    ''' </summary>
    Public Sub SelectDataFile(ByVal strName As String)
        Try
            If strName Is Nothing Then Exit Sub
            Dim strFile As String = Path.GetFileName(strName.Trim)
            For i As Integer = 0 To lstFiles.Items.Count - 1
                If String.Compare(lstFiles.Items(i).ToString, strFile, True) = 0 Then
                    ' Selecting the entry that is already selected raises no event: load it here.
                    If lstFiles.SelectedIndex = i Then
                        If Not BlockClickEvents Then LoadFile(Path.Combine(_strFolder, lstFiles.Items(i).ToString))
                    Else
                        lstFiles.SelectedIndex = i
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstFiles.SelectedIndexChanged
        Try
            If BlockClickEvents OrElse lstFiles.SelectedIndex < 0 Then Exit Sub
            LoadFile(Path.Combine(_strFolder, lstFiles.SelectedItem.ToString))
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a word list file into WordListDataSet and WordList and lists its words, all checked.
    ''' </summary>
    Private Sub LoadFile(ByVal strPath As String)
        WordListDataSet = New DataSet
        WordListDataSet.ReadXml(strPath)
        WordList.Clear()
        BlockClickEvents = True
        Try
            CheckedListBox.Items.Clear()
            If WordListDataSet.Tables.Contains("Item") Then
                Dim tbl As DataTable = WordListDataSet.Tables("Item")
                For i As Integer = 0 To tbl.Rows.Count - 1
                    Dim row As DataRow = tbl.Rows(i)
                    Dim item As New CWordItem
                    item.Word = CStr(row("Word"))
                    If tbl.Columns.Contains("Clue") AndAlso Not row.IsNull("Clue") Then
                        item.Clue = CStr(row("Clue"))
                    Else
                        item.Clue = String.Empty
                    End If
                    item.Selected = True
                    item.WordNumber = i
                    WordList.Add(item)
                    CheckedListBox.Items.Add((i + 1).ToString & ". " & item.Word, True)
                Next
            End If
        Finally
            BlockClickEvents = False
        End Try
        RaiseEvent LoadActivityWordList(Me, New LoadActivityWordListEventArgs)
    End Sub

End Class
