''' <summary>
''' Checks how a run starts and ends: the shared example run must succeed, log its start and end
''' lines, and replace the output folder. Two tests make their own Example copies, one with the
''' output folder deleted and one with a join setting naming a non-key column, and check what the
''' log reports.
''' </summary>
<Collection("example")>
Public Class StartTests
    Private ReadOnly ex As Example

    Public Sub New(example As ExampleRun)
        ex = example
    End Sub

    <Fact>
    Public Sub Run_starts_logs_and_replaces_the_output_folder_by_the_skeleton()
        Assert.Null(ex.RunError)
        Assert.Contains("以下を一気に実行します。", ex.Log)
        Assert.Contains("///---一気に自動作成終了しました。---///", ex.Log)
        Assert.Contains("class DemoApplication", ex.Out("src/main/java/com/mireno/demo/DemoApplication.java"))
        ' Example's copy puts old.txt in the output folder before the run; its absence shows the
        ' run rebuilt the folder from the skeleton.
        Assert.False(File.Exists(Path.Combine(ex.Folder, "作成先フォルダ", "demo-spring-mireno", "old.txt")))
    End Sub

    <Fact>
    Public Sub Missing_output_folder_is_logged_and_shown()
        ' Without the output folder the run returns a DirectoryNotFoundException, and the log
        ' still begins with the system error line.
        Dim bad As New Example(Sub(f) Directory.Delete(Path.Combine(f, "作成先フォルダ", "demo-spring-mireno"), True))
        Assert.IsType(Of DirectoryNotFoundException)(bad.RunError)
        Assert.StartsWith("エラー：システムエラーが発生しました。", bad.Log)
    End Sub

    <Fact>
    Public Sub Join_setting_is_parsed_and_a_wrong_key_is_reported_without_stopping()
        Dim join = ex.JoinParents("orders")
        Assert.Equal("order_detail", join("子テーブル"))
        Assert.Equal("order_id", join("子テーブル主キー"))
        Assert.Equal("注文明細", join("子テーブル日本語名"))
        ' Cell L2 of the constant sheet gets a join setting whose parent key order_no is not a key
        ' of orders; the run logs it and still reaches its end line.
        Dim bad As New Example(Sub(f) Example.SetCell(Path.Combine(f, "設計書.xlsx"), "★TOOL用コンスタント★", 2, 12, "orders(order_no):order_detail(order_id)" & vbCrLf))
        Assert.Contains("はPKとして存在しません。", bad.Log)
        Assert.Contains("///---一気に自動作成終了しました。---///", bad.Log)
    End Sub
End Class
