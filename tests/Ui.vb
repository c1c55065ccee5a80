Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on its own UI thread, pumps its messages, and raises the protected mouse and
''' click handlers that a user's mouse raises.
''' </summary>
Friend Module Ui

    Public Sub Run(ByVal Work As Action)
        Dim Failure As Exception = Nothing
        Dim T As New Threading.Thread(Sub()
                                          Try
                                              Work()
                                          Catch ex As Exception
                                              Failure = ex
                                          Finally
                                              For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                                  F.Dispose()
                                              Next
                                          End Try
                                      End Sub)
        T.SetApartmentState(Threading.ApartmentState.STA)
        T.Start()
        T.Join()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' Pumps messages until Done gives True; False when Seconds pass first.
    ''' </summary>
    Public Function WaitFor(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 5) As Boolean
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do Until Done()
            If Now > Limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs Action once Condition gives True, from a timer, so that it also reaches a modal
    ''' window that blocks the caller.
    ''' </summary>
    Public Sub WhenTrue(ByVal Condition As Func(Of Boolean), ByVal Action As Action)
        Dim Tmr As New Timer With {.Interval = 20}
        AddHandler Tmr.Tick, Sub()
                                 If Not Condition() Then Return
                                 Tmr.Dispose()
                                 Action()
                             End Sub
        Tmr.Start()
    End Sub

    ''' <summary>
    ''' Runs Action on the first visible open form of type T, as WhenTrue does.
    ''' </summary>
    Public Sub WhenOpen(Of T As Form)(ByVal Action As Action(Of T))
        Dim Shown As Func(Of T) = Function() Application.OpenForms.OfType(Of T).FirstOrDefault(Function(F) F.Visible)
        WhenTrue(Function() Shown() IsNot Nothing, Sub() Action(Shown()))
    End Sub

    Public Sub Raise(ByVal Target As Control, ByVal Handler As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' Drags the left mouse button over a terminal from one cell to another.
    ''' </summary>
    Public Sub DragCells(ByVal AT As AnsiTerminal, ByVal FromCell As Point, ByVal ToCell As Point)
        Dim W As Integer = AT.FontCell.Width
        Dim H As Integer = AT.FontCell.Height
        Raise(AT, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, FromCell.X * W + 1, FromCell.Y * H + 1, 0))
        Raise(AT, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, ToCell.X * W + 1, ToCell.Y * H + 1, 0))
        Raise(AT, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, ToCell.X * W + 1, ToCell.Y * H + 1, 0))
    End Sub
    ''' <summary>
    ''' The first Rows rows of a terminal's screen, read through a selection as Edit - Copy reads
    ''' them.
    ''' </summary>
    Public Function ReadScreen(ByVal AT As AnsiTerminal, ByVal Rows As Integer) As String
        DragCells(AT, New Point(0, 0), New Point(AT.BufferSize.Width - 1, Rows - 1))
        ReadScreen = AT.GetSelectedText
        AT.Deselect()
    End Function

    ''' <summary>
    ''' The main window as the program starts it, without waiting for the splash screen.
    ''' </summary>
    Public Function StartTerminal() As Terminal
        Dim T As New Terminal
        T.Show()
        T.TmrSplash.Enabled = False
        Return T
    End Function

End Module
