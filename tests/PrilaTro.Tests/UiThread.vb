Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' Runs test bodies, one at a time, on one STA thread with a Windows Forms synchronization context,
''' as the program's UI thread is: RoboRunDevice raises its events there, and Pump lets the queued
''' ones run. One thread serves all tests, since Mono's context marshals to the first UI thread.
''' </summary>
Friend Module UiThread
    Private ReadOnly work As New BlockingCollection(Of Action)()
    Private ReadOnly thread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                For Each item In work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Pumps messages until the condition holds; False when it did not within the time.</summary>
    Public Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 5000) As Boolean
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            If sw.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function
End Module
