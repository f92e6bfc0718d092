Imports SpringBootAutoCreate.Module2_Consts
Imports SpringBootAutoCreate.Module4_Utils

''' <summary>The main window: the workbook's path, 「一気にPGM作成」 and the messages of the run.</summary>
Public Class frmAutoCreate
    Inherits Form

    ''' <summary>
    ''' Holds the workbook path. Main sets it from the first command-line argument, or the 参照 dialog
    ''' sets it. Each click passes it unchanged to 一気にPGM作成実行.
    ''' </summary>
    Private ReadOnly txtエクセル As New TextBox With {.Left = 10, .Top = 12, .Width = 560}
    Private ReadOnly btn参照 As New Button With {.Left = 580, .Top = 8, .Width = 90, .Height = 28, .Text = "参照"}
    Private ReadOnly btn一気にPGM作成 As New Button With {.Left = 10, .Top = 40, .Width = 200, .Height = 28, .Text = "一気にPGM作成"}
    ''' <summary>
    ''' Read-only log view. The constructor assigns it to メッセージ欄, which is state kept outside this
    ''' class.
    ''' </summary>
    Private ReadOnly txtメッセージ As New TextBox With {.Left = 10, .Top = 74, .Width = 660, .Height = 380,
        .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False}

    ''' <summary>
    ''' Windows Forms and OpenFileDialog need a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main(ByVal args As String())
        Dim frm As New frmAutoCreate
        ' Only the first argument is used. With no arguments the path box starts empty.
        If args.Length > 0 Then frm.txtエクセル.Text = args(0)
        Application.Run(frm)
    End Sub

    Public Sub New()
        Text = "SpringBootAutoCreate"
        ClientSize = New Drawing.Size(680, 464)
        Controls.AddRange({txtエクセル, btn参照, btn一気にPGM作成, txtメッセージ})
        メッセージ欄 = txtメッセージ
        AddHandler btn参照.Click, AddressOf btn参照_Click
        AddHandler btn一気にPGM作成.Click, AddressOf btn一気にPGM作成_Click
    End Sub

    Private Sub btn参照_Click(sender As Object, e As EventArgs)
        Using dlg As New OpenFileDialog With {.Filter = "Excel (*.xlsx;*.xlsm)|*.xlsx;*.xlsm"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtエクセル.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btn一気にPGM作成_Click(sender As Object, e As EventArgs)
        ' Clearing first leaves only this run's messages on screen. The cursor is restored without
        ' Try/Finally, which relies on 一気にPGM作成実行 catching every Exception and returning it.
        txtメッセージ.Clear()
        Cursor = Cursors.WaitCursor
        一気にPGM作成実行(txtエクセル.Text)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the workbook, opens the log beside it, runs 一気にPGM作成 and shows what it rethrows.
    ''' Returns that error, or Nothing when the run ended normally.
    ''' </summary>
    Public Shared Function 一気にPGM作成実行(ByVal エクセルパス As String) As Exception
        Try
            エクセル読込(エクセルパス)
            ' The log opens only after the workbook loads, because ActiveWorkbookPathを編集 supplies
            ' its folder. False overwrites the previous log, UTF8Encoding(False) writes no BOM,
            ' and AutoFlush keeps the lines written before a failure.
            sw = New StreamWriter(Path.Combine(ActiveWorkbookPathを編集(), "SpringBootAutoCreate_log.txt"), False, New Text.UTF8Encoding(False)) With {.AutoFlush = True}
            一気にPGM作成(sw)
            Return Nothing
        Catch ex As Exception
            MsgAndFile("システムエラーが発生しました。" & ex.Message, Nothing, MessageBoxIcon.Error)
            Return ex
        Finally
            ' Resetting sw to Nothing means the next run starts without a writer.
            If sw IsNot Nothing Then sw.Close()
            sw = Nothing
        End Try
    End Function

End Class
