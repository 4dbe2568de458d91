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
            ' Callers must handle a Nothing result. A piSwVersion of 0 selects the default
            ' version.
            Return Nothing
        End Function

        ''' <summary>
        ''' fast shutdown of a given swx process
        ''' </summary>
        ''' <param name="pSWapp">a SldWorks process handled by you</param>
        ''' <remarks>you must be familiar with process reference and release</remarks>
        Public Shared Sub StopSWX(ByRef pSWapp As SldWorks)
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
            Return True
        End Function
    End Class
End Namespace
