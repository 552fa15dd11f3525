Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs test code on one long-lived STA thread. The program's default form instances (My.Forms)
''' are kept per thread, so every test that touches the program's forms and modules must run on
''' the same thread, as the program itself does on its UI thread.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module ProgramThread

    Private ReadOnly Work As New BlockingCollection(Of Action)
    ''' <summary>The message boxes shown while the program started.</summary>
    Public StartDialogs As List(Of String)
    Private Started As Boolean
    Private Initialized As Boolean

    ''' <summary>Caption and text of each message box the program showed; each is closed, which answers Cancel where the box has one.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    Private Sub Loop_()
        ' A message box runs its own message loop on this thread, where this timer answers it.
        Dim answer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            Dialogs.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        answer.Start()
        For Each a In Work.GetConsumingEnumerable()
            a()
        Next
    End Sub

    ''' <summary>Runs the action on the program thread and rethrows what it throws.</summary>
    Public Sub Run(action As Action)
        SyncLock Work
            If Not Started Then
                Dim t As New Thread(AddressOf Loop_) With {.IsBackground = True}
                t.SetApartmentState(ApartmentState.STA)
                t.Start()
                Started = True
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Lets the program's timers and posted messages run for the given time.</summary>
    Public Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Date.Now < until
    End Sub

    ''' <summary>
    ''' Starts the program once as its start does: the main form is shown, so MainForm_Load runs
    ''' Initialize_All and MainForm_Shown runs the licence check before anything else.
    ''' </summary>
    Public Sub Start()
        Run(Sub()
                If Initialized Then Return
                Global.Teatro.My.MyProject.Forms.MainForm.Show()
                Pump(1500)
                StartDialogs = Dialogs.ToList()
                If Teatro.Main.ForceProgramEnd Then Throw New InvalidOperationException("The licence check ended the program.")
                Initialized = True
            End Sub)
    End Sub

End Module
