''' <summary>
''' The program's main window, created as its default instance and run on a UI thread of its
''' own, as the program starts it. Tests run their steps on that thread through Run.
''' </summary>
Public Class MainFixture
    Implements IDisposable

    Public ReadOnly Property Main As Global.MusicSelector.Main

    Public Sub New()
        Dim shown As New ManualResetEventSlim(False)
        Dim ui As New Thread(Sub()
                                 _Main = Global.MusicSelector.My.MyProject.Forms.Main
                                 AddHandler _Main.Shown, Sub() shown.Set()
                                 Application.Run(_Main)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        Assert.True(shown.Wait(TimeSpan.FromSeconds(60)), "the main window did not open")
    End Sub

    Public Sub Run(action As Action)
        Main.Invoke(action)
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        Return CType(Main.Invoke(f), T)
    End Function

    ''' <summary>
    ''' Waits on the test thread until the condition, read on the UI thread, holds.
    ''' </summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Return WaitUntil(Function() Run(condition), seconds)
    End Function

    ''' <summary>
    ''' Polls the condition on the calling thread until it holds or the time is up.
    ''' </summary>
    Public Shared Function WaitUntil(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim limit = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Return False
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Hands the next open form that matches to act, from the UI thread's message loop, so a
    ''' modal dialog that a step opens gets answered. Call it on the UI thread.
    ''' </summary>
    Public Shared Sub WhenShown(match As Func(Of Form, Boolean), act As Action(Of Form))
        Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                                 If f Is Nothing Then Exit Sub
                                 tmr.Stop()
                                 tmr.Dispose()
                                 act(f)
                             End Sub
        tmr.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() Main.Close())
    End Sub

End Class

<CollectionDefinition("Main")>
Public Class MainCollection
    Implements ICollectionFixture(Of MainFixture)
End Class
