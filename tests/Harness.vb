Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts DICE once, as its start does (My.Application.Run, which creates Main), on its own UI
''' thread, and runs each test's steps there. A timer closes the modal boxes that the program
''' opens: message boxes take the next of Answers (else OK) and their text goes to Messages;
''' file and folder dialogs go to Dialog (else Cancel).
''' </summary>
Public Module Harness
    Private Context As SynchronizationContext
    Private ReadOnly Ready As New ManualResetEvent(False)
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public Dialog As Action(Of Form)
    ' What the user sees when DICE has started, before any test moves it.
    Public StartTitle As String
    Public StartScreen As Control
    Public StartPreviousVisible As Boolean

    Private Sub Start()
        If Context IsNot Nothing Then Return
        Dim t As New Thread(Sub()
                                AddHandler Application.Idle, AddressOf FirstIdle
                                DICE.My.MyProject.Application.Run(New String() {})
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Ready.WaitOne()
    End Sub

    Private Sub FirstIdle(sender As Object, e As EventArgs)
        RemoveHandler Application.Idle, AddressOf FirstIdle
        Context = SynchronizationContext.Current
        StartTitle = Main.Text
        StartScreen = Screen()
        StartPreviousVisible = Main.btnPrevious.Visible
        ' The data files and SelectForm's table are read from the program's folder.
        Environment.CurrentDirectory = GF.AppPath()
        Ready.Set()
    End Sub

    ''' <summary>Runs the steps on the UI thread; Messages holds the boxes that they opened.</summary>
    Public Sub UI(Steps As Action)
        Start()
        Context.Send(Sub(s)
                         Messages.Clear()
                         Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
                         AddHandler tm.Tick, AddressOf CloseModal
                         tm.Start()
                         Try
                             Steps()
                         Finally
                             tm.Stop()
                             Answers.Clear()
                             Dialog = Nothing
                         End Try
                     End Sub, Nothing)
    End Sub

    Private Sub CloseModal(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Then Continue For
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ElseIf Dialog IsNot Nothing Then
                Dialog(f)
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Answers a file dialog with Path, or a folder dialog with the folder Path.</summary>
    Public Function Choose(Path As String) As Action(Of Form)
        Return Sub(f)
                   Dim all = Controls(f)
                   Dim tree = all.FirstOrDefault(Function(c) c.GetType().Name = "FolderBrowserTreeView")
                   If tree IsNot Nothing Then
                       Dim owner = tree.GetType().GetField("parentDialog", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(tree)
                       CType(owner, FolderBrowserDialog).SelectedPath = Path
                       all.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                   Else
                       ' The second list box is the file name; the first holds the file types.
                       all.OfType(Of ComboBox).ElementAt(1).Text = Path
                       all.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                   End If
               End Sub
    End Function

    Private Function Controls(c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each x As Control In c.Controls
            all.Add(x)
            all.AddRange(Controls(x))
        Next
        Return all
    End Function

    Public ReadOnly Property Main As DICE.Main
        Get
            Return DICE.My.MyProject.Forms.Main
        End Get
    End Property

    ''' <summary>The screen that Main shows now.</summary>
    Public Function Screen() As Control
        Return Main.Panel2.Controls.Cast(Of Control).Single(Function(c) c.Visible)
    End Function

    ''' <summary>True when the steps ask Main to close; the close is held back for the other tests.</summary>
    Public Function ClosesMain(Steps As Action) As Boolean
        Dim Closing As Boolean = False
        Dim Hold As FormClosingEventHandler = Sub(s, e)
                                                  Closing = True
                                                  e.Cancel = True
                                              End Sub
        AddHandler Main.FormClosing, Hold
        Steps()
        RemoveHandler Main.FormClosing, Hold
        Return Closing
    End Function

    ''' <summary>Runs the steps as on a machine whose culture is Name.</summary>
    Public Sub InCulture(Name As String, Steps As Action)
        Dim Was = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(Name)
        Try
            Steps()
        Finally
            Thread.CurrentThread.CurrentCulture = Was
        End Try
    End Sub

    ''' <summary>Types Key into Box through its KeyPress handlers; True when they let it in.</summary>
    Public Function Typed(Box As Control, Key As Char) As Boolean
        Dim e As New KeyPressEventArgs(Key)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Box, New Object() {e})
        Return Not e.Handled
    End Function
End Module
