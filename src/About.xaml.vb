' Fills the About window from the executing assembly's metadata when it loads, and hosts a Windows
' Forms RichTextBox inside the WPF WindowsFormsHost to show the description with clickable links.
' A clicked link is handed to explorer.exe, and the OK button closes the window.
Imports System.Windows.Forms
Imports System.Windows.Input
Imports System.IO
Partial Public Class About
    Private WithEvents rch As New RichTextBox

    Private Sub About_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        Dim asTitle As String

        ' An empty Title falls back to the assembly name without extension, so an assembly named
        ' "Tool.exe" gives the caption "About Tool".
        If My.Application.GetAssemblyInfo().Title <> String.Empty Then
            asTitle = My.Application.GetAssemblyInfo().Title
        Else
            asTitle = Path.GetFileNameWithoutExtension(My.Application.GetAssemblyInfo().AssemblyName)
        End If
        Me.Title = String.Format("About {0}", asTitle)
        LabelProductName.Content = My.Application.GetAssemblyInfo().ProductName
        LabelVersion.Content = String.Format("Version {0}", My.Application.GetAssemblyInfo().Version.ToString)
        LabelCopyRight.Content = My.Application.GetAssemblyInfo().Copyright
        LabelCompanyName.Content = My.Application.GetAssemblyInfo().CompanyName

        '------------------------------------------------------------------------------------------------

        rch.Text = My.Application.GetAssemblyInfo().Description
        rch.BackColor = System.Drawing.Color.White


        ' With URL detection on, links in the description raise LinkClicked, which rch_LinkClicked
        ' handles.
        rch.DetectUrls = True
        rch.ReadOnly = True
        rch.BorderStyle = BorderStyle.FixedSingle
        WindowsFormsHost1.Child = rch
    End Sub

    Private Sub About_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Leaving Handled false lets the mouse event keep routing to other handlers.
        e.Handled = False
    End Sub

    Private Sub rch_LinkClicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles rch.LinkClicked
        ' The link text is passed unchanged as explorer.exe's command-line argument.
        System.Diagnostics.Process.Start("explorer.exe", e.LinkText)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
