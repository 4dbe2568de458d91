Option Strict On
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports System.Runtime.InteropServices

Namespace SolidWorks

    ''' <summary>
    ''' This fixed GUID is the class's COM identity. Changing it breaks clients bound to the old
    ''' identifier.
    ''' </summary>
    <Guid("D4CBC167-7E9A-41E2-8275-664A4606C13F")>
    Public Class Application

        ''' <summary>
        ''' Open a new SolidWorks application with the specified version. The app is started visible.
        ''' </summary>
        ''' <param name="piSwVersion">api version, 0 for the default version</param>
        ''' <returns>The Solidworks.Interop.sldworks.SldWorks application or Nothing</returns>
        Public Shared Function Start(Optional ByVal piSwVersion As Integer = 0) As Object
            ' A piSwVersion of 0 selects the default version; Nothing comes back when SolidWorks
            ' can't be made.
            Dim progId As String = If(piSwVersion = 0, "SldWorks.Application", "SldWorks.Application." & piSwVersion)
            Try
                Dim swApp As SldWorks = CType(Interaction.CreateObject(progId), SldWorks)
                swApp.Visible = True
                Return swApp
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' fast shutdown of a given swx process
        ''' </summary>
        ''' <param name="pSWapp">a SldWorks process handled by you</param>
        ''' <remarks>you must be familiar with process reference and release</remarks>
        Public Shared Sub StopSWX(ByRef pSWapp As SldWorks)
            If pSWapp Is Nothing Then Return
            pSWapp.ExitApp()
            If Marshal.IsComObject(pSWapp) Then Marshal.ReleaseComObject(pSWapp)
            pSWapp = Nothing
        End Sub

        Public Shared Function StopAllSwx(Optional ByVal secondsToWaitForExit As Long = 30, Optional ByVal withSubprocesses As Boolean = False) As Boolean
            ' Passing Nothing as the instance means any running instance, so every instance is
            ' stopped with the same timeout and subprocess option.
            Return StopSingleSwx(Nothing, secondsToWaitForExit, withSubprocesses)
        End Function

        ''' <summary>
        ''' fast shutdown of a given swx process
        ''' </summary>
        ''' <param name="swApp">a SldWorks to kill above specified timeout in seconds, any running instance if not specified</param>
        ''' <returns>true on success, false on unsolved error</returns>
        Public Shared Function StopSingleSwx(ByVal swApp As SldWorks, Optional ByVal secondsToWaitForExit As Long = 30, Optional ByVal withSubprocesses As Boolean = False) As Boolean
            Try
                Dim swProcesses As Process() = If(swApp Is Nothing, Process.GetProcessesByName("SLDWORKS"), {Process.GetProcessById(swApp.GetProcessID())})
                For Each swProcess As Process In swProcesses
                    ' The subprocesses are taken before SolidWorks ends, while they are still its own.
                    Dim subprocesses As List(Of Process) = If(withSubprocesses, GetSubprocesses(swProcess.Id), New List(Of Process))
                    If swApp Is Nothing Then
                        swProcess.CloseMainWindow()
                    Else
                        swApp.ExitApp()
                    End If
                    If Not swProcess.WaitForExit(CInt(secondsToWaitForExit * 1000)) Then
                        swProcess.Kill()
                        swProcess.WaitForExit()
                    End If
                    For Each subprocess As Process In subprocesses
                        If Not subprocess.HasExited Then subprocess.Kill()
                    Next
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The processes the given one started, read from /proc, where Mono runs this.
        ''' </summary>
        Private Shared Function GetSubprocesses(ByVal parentId As Integer) As List(Of Process)
            Dim result As New List(Of Process)
            For Each candidate As Process In Process.GetProcesses()
                Dim stat As String = ""
                Try
                    stat = IO.File.ReadAllText("/proc/" & candidate.Id & "/stat")
                Catch ex As IO.IOException
                End Try
                Dim fields As String() = stat.Substring(stat.LastIndexOf(")"c) + 1).Split(" "c)
                If fields.Length > 2 AndAlso fields(2) = parentId.ToString() Then result.Add(candidate)
            Next
            Return result
        End Function
    End Class
End Namespace
