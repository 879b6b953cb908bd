' Stand-in for the SerialPort.DataReceived event, which Mono 6.8 never raises: runs a program's own
' start in this process and, while it runs, raises DataReceived (through SerialPort's internal
' OnDataReceived) on each open SerialPort of the open forms that has bytes waiting.
Public Module SerialEventLauncher

    ' Usage: mono SerialEventLauncher.exe PROGRAM.exe [ARGUMENTS]
    Sub Main(ByVal args() As String)
        StartRaising()
        Dim program As Assembly = Assembly.LoadFrom(args(0))
        Dim programArgs() As Object = Nothing
        If program.EntryPoint.GetParameters().Length = 1 Then programArgs = New Object() {args.Skip(1).ToArray()}
        program.EntryPoint.Invoke(Nothing, programArgs)
    End Sub

    Public Sub StartRaising()
        Dim raiser As New Thread(AddressOf RaiseWhileRunning)
        raiser.IsBackground = True
        raiser.Start()
    End Sub

    ' Like the real event, DataReceived is raised on a worker thread.
    Private Sub RaiseWhileRunning()
        Dim instance As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim onDataReceived As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", instance, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim chars As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), instance, Nothing, New Object() {SerialData.Chars}, Nothing)
        Do
            Thread.Sleep(20)
            Try
                For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    For Each field As FieldInfo In openForm.GetType().GetFields(instance)
                        Dim port As SerialPort = TryCast(field.GetValue(openForm), SerialPort)
                        If port IsNot Nothing AndAlso port.IsOpen AndAlso port.BytesToRead > 0 Then
                            onDataReceived.Invoke(port, New Object() {chars})
                        End If
                    Next
                Next
            Catch
                ' A form or port that closed during the sweep is left for the next one.
            End Try
        Loop
    End Sub

End Module
