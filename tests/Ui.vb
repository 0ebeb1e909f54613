''' <summary>
''' Drives the program's own forms under Xvfb as a user would: the main window as My.Forms holds it,
''' a fresh data folder for the archive replacement, modal dialogs answered from a timer, clicks and
''' keys sent through the controls' own mouse and key handling.
''' </summary>
Public Module Ui
    Public Const ProductionPort As Integer = 31417
    Public Const TestPort As Integer = 31418
    Private ReadOnly Answered As New List(Of Form)

    ''' <summary>A new data folder: Production holds pdf, tif and a hidden doc; Test holds csv.</summary>
    Public Function NewArchive() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "blobtypes-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllLines(TablePath(folder, ProductionPort), {"1" & vbTab & "0" & vbTab & "pdf" & vbTab & "application/pdf", "2" & vbTab & "0" & vbTab & "tif" & vbTab & "image/tiff", "3" & vbTab & "1" & vbTab & "doc" & vbTab & "application/msword"})
        File.WriteAllLines(TablePath(folder, TestPort), {"1" & vbTab & "0" & vbTab & "csv" & vbTab & "text/csv"})
        Environment.SetEnvironmentVariable("DBARCHIVE_DATA", folder)
        Return folder
    End Function

    Public Function TablePath(ByVal folder As String, ByVal port As Integer) As String
        Return Path.Combine(folder, "dbarchive-localhost-" & port & ".txt")
    End Function

    ''' <summary>The table's types as "type hidden extension mime" lines.</summary>
    Public Function Table(ByVal folder As String, ByVal port As Integer) As String()
        Return File.ReadAllLines(TablePath(folder, port)).Where(Function(line) Not line.StartsWith("#")).Select(Function(line) line.Replace(vbTab, " ")).ToArray()
    End Function

    Public Sub UseDbLogin(ByVal value As String)
        Registry.CurrentUser.CreateSubKey("Software\ElviRa\BLOBTypeManager\Settings").SetValue("DbLogin", value)
    End Sub

    ''' <summary>Shows the main window that My.Forms holds, as the program starts it.</summary>
    Public Function OpenMain() As MainForm
        Dim main As MainForm = Global.BLOBTypeManager.My.MyProject.Forms.MainForm
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>Runs a test on the main window, then disposes the dialogs answered (a dialog left to the
    ''' finalizer upsets Mono) and closes the window.</summary>
    Public Sub WithMain(ByVal test As Action(Of MainForm))
        Dim main As MainForm = OpenMain()
        Try
            test(main)
        Finally
            Answered.ForEach(Sub(dialog) dialog.Dispose())
            Answered.Clear()
            If Not main.IsDisposed Then main.Close()
            Pump(100)
        End Try
    End Sub

    Public Sub Pump(Optional ByVal milliseconds As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>Hands the next modal dialog, once it is open, to the handler.</summary>
    Public Sub Answer(ByVal handler As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(form) form.Modal AndAlso form.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Dispose()
                                   Answered.Add(dialog)
                                   handler(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers the next message box with OK and gives back its title and text.</summary>
    Public Function AnswerMessage() As Func(Of String)
        Dim seen As String = Nothing
        Answer(Sub(box)
                   seen = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                   box.Close()
               End Sub)
        Return Function() seen
    End Function

    ''' <summary>The controls of that type on a form, at any depth, in order.</summary>
    Public Function Find(Of T As Control)(ByVal parent As Control) As T()
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(Find(Of T)(child))
        Next
        Return found.ToArray()
    End Function

    ''' <summary>Types into a text box: the text, then the key's release.</summary>
    Public Sub TypeText(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        Invoke(box, "OnKeyUp", New KeyEventArgs(Keys.End))
    End Sub

    ''' <summary>A left click in the middle of a grid cell.</summary>
    Public Sub ClickCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String)
        Dim bounds As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, False)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, bounds.X + bounds.Width \ 2, bounds.Y + bounds.Height \ 2, 0)
        For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            Invoke(grid, handler, args)
        Next
        Pump()
    End Sub

    Public Sub PressKey(ByVal target As Control, ByVal key As Keys)
        Invoke(target, "OnKeyDown", New KeyEventArgs(key))
        Pump()
    End Sub

    Private Sub Invoke(ByVal target As Control, ByVal handler As String, ByVal args As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Public Function GridColumn(ByVal main As MainForm, ByVal column As String) As String()
        Return main.BMSGrid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(row) CStr(row.Cells(column).Value)).ToArray()
    End Function
End Module
