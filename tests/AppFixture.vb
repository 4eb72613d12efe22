Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program the way ApplicationController.Main does, without the message loop, and
''' gives each test a clean state. Modal dialogs are answered by DialogScript.
''' </summary>
Public Module AppFixture
    Public Function startProgram() As ApplicationController
        If [Global].AppController Is Nothing OrElse [Global].AppController.getMom().IsDisposed Then
            [Global].AppController = New ApplicationController
            [Global].AppController.setMom(New MotherMDI())
            [Global].AppController.getMom().Show()
            ' The main window and the forms it owns are still alive when the test domain unloads;
            ' disposed then by the finalizer, Mono's forms reach for their owner and the runner
            ' fails after the last test. Their finalizers are left out.
            AddHandler AppDomain.CurrentDomain.DomainUnload,
                Sub()
                    Dim lMom As Form = [Global].AppController.getMom()
                    For Each lForm As Form In lMom.OwnedForms.Concat(lMom.MdiChildren).Concat({lMom})
                        GC.SuppressFinalize(lForm)
                    Next
                End Sub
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
