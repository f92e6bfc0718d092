Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A copy of example/ in a temp folder, run through the window's own path.</summary>
Public Class Example
    ''' <summary>
    ''' Each instance gets its own folder, "sbac_" plus a 32-digit hex GUID, so the shared run and
    ''' per-test runs never touch each other's files.
    ''' </summary>
    Public ReadOnly Folder As String
    Public ReadOnly Workbook As String
    Public ReadOnly RunError As Exception
    Public ReadOnly Log As String
    ''' <summary>
    ''' Taken straight after this instance's run, before any later Example runs the generator again.
    ''' </summary>
    Public ReadOnly JoinParents As Scripting.Dictionary

    ''' <summary>Copies the example; change may edit the copy's workbook before the run.</summary>
    Public Sub New(change As Action(Of String))
        Folder = Path.Combine(Path.GetTempPath(), "sbac_" & Guid.NewGuid().ToString("N"))
        CopyTree(Path.Combine(Root(), "example"), Folder)
        Workbook = Path.Combine(Folder, "設計書.xlsx")
        ' change runs after the copy and before the run, so edits to the workbook or folders reach
        ' only this copy.
        If change IsNot Nothing Then change(Folder)
        ' The run's result is kept as an Exception instead of being thrown, so the constructor
        ' still reads the log when the run fails.
        RunError = frmAutoCreate.一気にPGM作成実行(Workbook)
        JoinParents = Join親テーブル達マップ
        ' The log file is read from the copy; if the run wrote none, the constructor throws.
        Log = File.ReadAllText(Path.Combine(Folder, "SpringBootAutoCreate_log.txt"))
    End Sub

    ''' <summary>A file the run wrote, by its path under demo-spring-mireno.</summary>
    Public Function Out(relative As String) As String
        ' relative uses forward slashes and is switched to the platform separator.
        Return File.ReadAllText(Path.Combine(Folder, "作成先フォルダ", "demo-spring-mireno", relative.Replace("/", Path.DirectorySeparatorChar)))
    End Function

    ''' <summary>
    ''' row and col are 1-based as in Excel and turned into NPOI's 0-based indexes: row 10, col 5 is
    ''' GetRow(9), cell 4, i.e. E10. The workbook is loaded and its read stream closed before
    ''' FileMode.Create reopens the same file to overwrite it.
    ''' </summary>
    Public Shared Sub SetCell(workbookPath As String, sheet As String, row As Integer, col As Integer, value As String)
        Dim wb As IWorkbook
        Using fs As New FileStream(workbookPath, FileMode.Open, FileAccess.Read)
            wb = New XSSFWorkbook(fs)
        End Using
        Dim sh = wb.GetSheet(sheet)
        ' If(a, b) evaluates b only when a is Nothing, so an existing row or cell is reused and
        ' keeps its other values.
        Dim r = If(sh.GetRow(row - 1), sh.CreateRow(row - 1))
        Dim c = If(r.GetCell(col - 1), r.CreateCell(col - 1))
        c.SetCellValue(value)
        Using fs As New FileStream(workbookPath, FileMode.Create, FileAccess.Write)
            wb.Write(fs)
        End Using
    End Sub

    ''' <summary>
    ''' Walks up from the test binaries' folder until one holds example/.
    ''' </summary>
    Private Shared Function Root() As String
        Dim d = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(d, "example"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return d
    End Function

    Private Shared Sub CopyTree(src As String, dest As String)
        Directory.CreateDirectory(dest)
        For Each f In Directory.GetFiles(src)
            File.Copy(f, Path.Combine(dest, Path.GetFileName(f)))
        Next
        For Each d In Directory.GetDirectories(src)
            ' Only the output folder inside 作成先フォルダ is not copied; an empty one holding old.txt is
            ' made instead, so a test can see whether the run replaced it.
            If Path.GetFileName(d) <> "demo-spring-mireno" OrElse Not d.Contains("作成先フォルダ") Then
                CopyTree(d, Path.Combine(dest, Path.GetFileName(d)))
            Else
                Directory.CreateDirectory(Path.Combine(dest, "demo-spring-mireno"))
                File.WriteAllText(Path.Combine(dest, "demo-spring-mireno", "old.txt"), "前回の出力")
            End If
        Next
    End Sub
End Class

''' <summary>The example run once, shared by every test class of the collection "example".</summary>
<CollectionDefinition("example")>
Public Class ExampleRun
    Inherits Example
    Implements ICollectionFixture(Of ExampleRun)

    ''' <summary>
    ''' xUnit builds this once for the collection, running the example without changes.
    ''' </summary>
    Public Sub New()
        MyBase.New(Nothing)
    End Sub
End Class
