Imports System.IO
Imports System.Reflection

' The forms share one X display and the program shares state in Shared members, so the tests
' run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would: the handlers that the forms wire to their menus,
''' mouse and keys are called with the real cursor placed over the canvas, and modal dialogs are
''' answered from a timer while they run.
''' </summary>
Friend Module Ui
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>The Data folder beside LorveRio.exe, where the log and the settings go.</summary>
    Public ReadOnly DataDir As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "Data")

    Public Function Field(Of T)(ByVal obj As Object, ByVal name As String) As T
        Dim tp As Type = obj.GetType()
        Do Until tp.GetField(name, Any) IsNot Nothing
            tp = tp.BaseType
        Loop
        Return CType(tp.GetField(name, Any).GetValue(obj), T)
    End Function

    Public Function Run(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(name, Any).Invoke(obj, args)
    End Function

    ''' <summary>Starts the main window as the program does, with no settings saved before.</summary>
    Public Function OpenMain(Optional ByVal keepSettings As Boolean = False) As MainForm
        If Not keepSettings Then File.Delete(Path.Combine(DataDir, "FHPsetting.dat"))
        Dim main As MainForm = Global.LorveRio.My.MyProject.Forms.MainForm
        main.Show()
        Application.DoEvents()
        ' The history is shared by the process; a new start has none.
        UndoRedo.Dispose()
        Return main
    End Function

    Public Function Box(ByVal main As MainForm) As PictureBox
        Return Field(Of PictureBox)(main, "_PictureBox1")
    End Function

    ''' <summary>The canvas as the timer paints it into the box.</summary>
    Public Function Painted(ByVal main As MainForm) As Bitmap
        Run(main, "Timer1_Tick", main, EventArgs.Empty)
        Return CType(Box(main).Image, Bitmap)
    End Function

    Public Sub MouseTo(ByVal main As MainForm, ByVal p As Point)
        Cursor.Position = Box(main).PointToScreen(p)
    End Sub

    ''' <summary>Presses the left button at the first point, moves through the others and releases.</summary>
    Public Sub Drag(ByVal main As MainForm, ByVal ParamArray pts() As Point)
        Dim pb As PictureBox = Box(main)
        MouseTo(main, pts(0))
        Run(main, "PictureBox1_MouseDown", pb, New MouseEventArgs(MouseButtons.Left, 1, pts(0).X, pts(0).Y, 0))
        pb.Capture = True
        For Each p As Point In pts
            MouseTo(main, p)
            Run(main, "PictureBox1_MouseMove", pb, New MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0))
        Next
        pb.Capture = False
        Run(main, "PictureBox1_MouseUp", pb, New MouseEventArgs(MouseButtons.Left, 1, pts(pts.Length - 1).X, pts(pts.Length - 1).Y, 0))
    End Sub

    ''' <summary>Does the action on the next modal dialog once it is showing.</summary>
    Public Sub WhenModal(ByVal action As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Nothing
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible Then dialog = f
                               Next
                               If dialog Is Nothing Then Exit Sub
                               t.Stop()
                               t.Dispose()
                               action(dialog)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Picks the file in the next file dialog, as typing its name and pressing Open.</summary>
    Public Sub Choose(ByVal dialog As FileDialog, ByVal file As String)
        dialog.FileName = file
        WhenModal(Sub(f)
                      ' The dialog lists the folder first; it is left to finish before Open.
                      For i As Integer = 1 To 20
                          Application.DoEvents()
                          Threading.Thread.Sleep(10)
                      Next
                      CType(f.AcceptButton, Button).PerformClick()
                  End Sub)
    End Sub

    ''' <summary>Drops the file on the canvas where the cursor is.</summary>
    Public Sub Drop(ByVal main As MainForm, ByVal file As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Run(main, "PictureBox1_DragDrop", Box(main), New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>A picture alone in a new folder: a white ground with a green square inside.</summary>
    Public Function Picture(ByVal name As String, ByVal w As Integer, ByVal h As Integer) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, name)
        Using bmp As New Bitmap(w, h), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Green, 5, 5, w - 10, h - 10)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>Answers the next message box.</summary>
    Public Sub Answer(ByVal result As DialogResult)
        WhenModal(Sub(f) f.DialogResult = result)
    End Sub
End Module
