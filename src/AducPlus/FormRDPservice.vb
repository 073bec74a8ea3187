Option Strict On
Option Explicit On
Namespace AducPlus
''' <summary>
''' Visualizza il servizio RDPService - Shows the RDPservice Service.
''' </summary>
Public Class FormRDPservice
    Sub New(ByVal sForm As Form1)
        Form = sForm
    End Sub
    Public Form As Form1
    ''' <summary>
    ''' Starts the service - Avvia il servizio
    ''' </summary>
    Public Sub Start()
        Try
            ' The form is hidden both before and in Finally, so it stays at opacity 0 whether the
            ' service starts or fails.
            MakeInvisible()
            AllowServiceToBeModified()
            StartService()
        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
            Exit Sub
        Finally
            MakeInvisible()
        End Try
    End Sub
    Private Sub AllowServiceToBeModified()
        ' The description is written to the registry before the service is run.
        SetServiceDescription.AddServiceDescriptionToRegistry(Software.Settings.strServiceName, Software.Settings.strServiceDescription)
    End Sub
    Private Sub StartService()
        Dim serviceToRun As New ServiceRDP(Form)
        serviceToRun.ServiceName = Software.Settings.strServiceName
        ' ServiceBase.Run blocks until the service stops, so Finally runs only after that.
        System.ServiceProcess.ServiceBase.Run(serviceToRun)
    End Sub
    ''' <summary>
    ''' Make the form invisible
    ''' </summary>
    Public Sub MakeInvisible()
        Form.Opacity = 0
    End Sub
End Class
End Namespace
