Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program the way ApplicationController.Main does, without the message loop, and
''' gives each test a clean state. Modal message boxes are answered by the AutoAnswer helper.
''' </summary>
Public Module AppFixture
    Public Function startProgram() As ApplicationController
        If [Global].AppController Is Nothing OrElse [Global].AppController.getMom().IsDisposed Then
            [Global].AppController = New ApplicationController
            [Global].AppController.setMom(New MotherMDI())
            [Global].AppController.getMom().Show()
        End If
        [Global].AppController.isExitingTournament = False
        If [Global].ivTournament Is Nothing Then
            [Global].AppController.startApplication()
        Else
            [Global].AppController.unloadTournament(False)
        End If
        Return [Global].AppController
    End Function

    Public Function tempFile(ByVal pName As String) As String
        Dim lDir As String = Path.Combine(Path.GetTempPath(), "trn" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(lDir)
        Return Path.Combine(lDir, pName)
    End Function
End Module
