''' <summary>
''' Hosts a remote viewer control tied to one of Form1's three lab slots, chosen by VLabNO. On
''' close, and only if the viewer is still connected, it disconnects, re-enables that slot's start
''' button, disables its stop button and clears Form1's reference to this form.
''' </summary>
Public Class FormVLAB
    ' コード実装

    ' Fields
    Public frmForm1 As Form1
    Public VLabNO As Integer

    Private Sub FormVLAB_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If AxCSC_ViewerXControl1.Connected = True Then

            AxCSC_ViewerXControl1.Disconnect()

            ' VLabNO values other than 1, 2 or 3 reset no slot, though the CAD button below is
            ' still disabled.
            If VLabNO = 1 Then
                frmForm1.ButtonItem_LabStart1.Enabled = True
                frmForm1.ButtonItem_LabStop1.Enabled = False
                frmForm1.lab_form1 = Nothing
            End If

            If VLabNO = 2 Then
                frmForm1.ButtonItem_LabStart2.Enabled = True
                frmForm1.ButtonItem_LabStop2.Enabled = False
                frmForm1.lab_form2 = Nothing
            End If

            If VLabNO = 3 Then
                frmForm1.ButtonItem_LabStart3.Enabled = True
                frmForm1.ButtonItem_LabStop3.Enabled = False
                frmForm1.lab_form3 = Nothing
            End If

            frmForm1.ButtonItem_LabCAD.Enabled = False

        End If
    End Sub
End Class
