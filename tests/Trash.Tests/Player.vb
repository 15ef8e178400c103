<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the game's forms as a person would: presses and releases on cards, drags onto spots,
''' and the answers to the dialogs that open meanwhile.
''' </summary>
Module Player
    Private ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private Service As Net.HttpListener

    ''' <summary>
    ''' A dealt table. Card moves are tried behind the licence gate, so a test that moves cards
    ''' sets the licensed state itself.
    ''' </summary>
    Function NewTable(Optional ByVal licensed As Boolean = True) As frmSurface
        Dim frm As New frmSurface
        frm.Show()
        If licensed Then frm.app.LicenseState = Consts.LicenseState.Licensed
        Return frm
    End Function

    ''' <summary>
    ''' A left-button mouse event on the card, at x, y inside it.
    ''' </summary>
    Sub Mouse(ByVal cd As Card, ByVal method As String, Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5)
        GetType(Control).GetMethod(method, Flags).Invoke(cd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Presses the card, moves the pointer by as much as lies between the card and the spot, and
    ''' releases it there.
    ''' </summary>
    Sub Drag(ByVal frm As frmSurface, ByVal cd As Card, ByVal spot As String)
        Dim xy As ValidXY = frm.app.ValidXYs.GetXY(spot)
        Dim x As Integer = 5 + xy.X - cd.X
        Dim y As Integer = 5 + xy.Y - cd.Y
        Mouse(cd, "OnMouseDown")
        Mouse(cd, "OnMouseMove", x, y)
        Mouse(cd, "OnMouseUp", x, y)
    End Sub

    ''' <summary>
    ''' A shortcut key pressed on the form, as the key handling of Windows Forms hands it to the menus.
    ''' </summary>
    Sub Press(ByVal frm As Form, ByVal keyData As Keys)
        Dim keyDown As Message = Message.Create(frm.Handle, &H100, IntPtr.Zero, IntPtr.Zero)
        GetType(ToolStripManager).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, New Object() {keyDown, keyData})
    End Sub

    Function CardsAt(ByVal frm As frmSurface, ByVal spot As String) As List(Of Card)
        Return frm.Cards.Where(Function(c) c.ClosestValidXY.Name = spot).OrderBy(Function(c) c.ZOrder).ToList
    End Function

    ''' <summary>
    ''' Clicks a face-down deck card of the type given, which turns it up.
    ''' </summary>
    Function Flip(ByVal frm As frmSurface, ByVal sType As String) As Card
        Dim cd As Card = CardsAt(frm, "Deck").First(Function(c) c.Type = sType AndAlso Not c.FaceUp)
        Click(cd)
        Return cd
    End Function

    Sub Click(ByVal cd As Card)
        Mouse(cd, "OnMouseDown")
        Mouse(cd, "OnMouseUp")
    End Sub

    Public ReadOnly Numbers() As String = Enumerable.Range(1, 10).Select(Function(i) i.ToString).ToArray

    ''' <summary>
    ''' The first of the types given that a face-down deck card has.
    ''' </summary>
    Function InDeck(ByVal frm As frmSurface, ByVal ParamArray types() As String) As String
        Return types.First(Function(t) CardsAt(frm, "Deck").Any(Function(c) c.Type = t AndAlso Not c.FaceUp))
    End Function

    Function DealtTo(ByVal frm As frmSurface, ByVal player As String) As Integer
        Return frm.Cards.Count(Function(c) c.ClosestValidXY.Name.StartsWith(player & "C"))
    End Function

    Function StartService() As String
        Dim url As New Uri(Global.Trash.My.MySettings.Default.Trash_com_solmera_www_Service)
        If Service Is Nothing Then Service = LicenseService.LicenseService.Start(url.GetLeftPart(UriPartial.Authority) & "/")
        Return url.ToString
    End Function

    ''' <summary>
    ''' Handles window messages until done, or for twenty seconds at most.
    ''' </summary>
    Sub Pump(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module

''' <summary>
''' Answers each modal dialog that opens while it lives, after recording what the dialog says and
''' handing it to onShown.
''' </summary>
Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answer As DialogResult
    Private ReadOnly onShown As Action(Of Form)
    Private WithEvents Timer1 As New Timer With {.Interval = 50}

    Sub New(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal onShown As Action(Of Form) = Nothing)
        Me.answer = answer
        Me.onShown = onShown
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If frm.Modal AndAlso frm.DialogResult = DialogResult.None Then
                Dim text As Reflection.FieldInfo = frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If text IsNot Nothing Then
                    Seen.Add(text.GetValue(frm))
                ElseIf TypeOf frm Is frmWinner Then
                    Seen.Add(CType(frm, frmWinner).lblWinner.Text)
                Else
                    Seen.Add(frm.Text)
                End If
                If onShown IsNot Nothing Then onShown(frm)
                frm.DialogResult = answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Dispose()
    End Sub
End Class
