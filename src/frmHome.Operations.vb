' Resets the form whenever the chosen operation changes: each of six radio-button handlers clears
' RTSQL and disables btnExecute, so btnExecute stays off until other code turns it on again.
Option Explicit On
Option Strict On

Imports System

Partial Public Class frmHome
    Inherits System.Windows.Forms.Form

#Region "Operation Radio Buttons"

    ''' <summary>
    ''' CheckedChanged fires for the button being checked and for the one being unchecked, so one
    ''' switch can run two of these handlers; both give the same cleared, disabled state.
    ''' </summary>
    Private Sub RBSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBSelect.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub

    Private Sub RBInsert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBInsert.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub

    Private Sub RBUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBUpdate.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub

    Private Sub RBDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBDelete.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub

    Private Sub RBView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBView.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub

#End Region


    ''' <summary>
    ''' RBAll sits outside the region but gets the same reset.
    ''' </summary>
    Private Sub RBAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBAll.CheckedChanged
        RTSQL.Clear()
        btnExecute.Enabled = False
    End Sub
End Class
