' A Windows Forms form whose Load and ListView1 selection handlers are wired but empty.
Imports System.Windows.Forms

Public Class frmDictionaries

    Private Sub frmDictionaries_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
