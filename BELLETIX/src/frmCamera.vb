Imports Camera_NET

''' <summary>
''' Shows the first camera's picture; Save hands the snapshot to the owner's photo box, which
''' resizes it as for a photo from a file. The camera is released when the form closes.
''' </summary>
Public Class frmCamera
    Inherits Form

    Private ReadOnly UsersForm As frmUsers
    Private ReadOnly cameraControl As New CameraControl With {.Dock = DockStyle.Fill}
    Private WithEvents btnSave As New Button With {.Dock = DockStyle.Bottom, .Image = My.Resources.imgWebcam, .ImageAlign = ContentAlignment.MiddleLeft}

    Sub New(owner As frmUsers)
        UsersForm = owner
        Me.Text = OEM.SoftwareName
        Me.ClientSize = New Size(480, 400)
        Me.StartPosition = FormStartPosition.CenterParent
        btnSave.Text = My.Resources.Save
        Controls.Add(cameraControl)
        Controls.Add(btnSave)
    End Sub

    Private Sub frmCamera_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Using choice As New CameraChoice
                choice.UpdateDeviceList()
                cameraControl.SetCamera(choice.Devices(0).Mon, Nothing)
            End Using
        Catch ex As Exception
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If cameraControl.CameraCreated Then UsersForm.subInsertImageToUser(cameraControl.SnapshotSourceImage())
        Close()
    End Sub

    Private Sub frmCamera_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cameraControl.CloseCamera()
    End Sub
End Class
