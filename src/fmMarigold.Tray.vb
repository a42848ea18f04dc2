Imports System.Threading

Partial Public Class fmMarigold
    Inherits System.Windows.Forms.Form

    Private Sub bnHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnHide.Click

        Try

            'Show the notify icon
            'Create a context menu with the options to exit and restore
            'the app (the actual menu options created in the main form, not the 
            'design surface).

                'Create the in-form menu items
                ' mnuExit (exit the app) and mnuRestore (restore the app)

                'Add 2 menu items to the context menu
                icoMarigold.Visible = True
                mnu = New ContextMenu()
                ' Assigning new items to the WithEvents fields moves the Handles wiring onto them,
                ' so the click handlers below follow each rebuilt menu.
                mnuExit = New MenuItem()
                mnuRestore = New MenuItem()
                mnu.MenuItems.AddRange(New MenuItem() {mnuExit})
                mnu.MenuItems.AddRange(New MenuItem() {mnuRestore})
    
                'Set the text of the menu items and the index
                mnuExit.Index = 0
                mnuExit.Text = "Exit"

                ' Setting Index reorders the item within the menu; Restore is placed at 0 last, so
                ' it sits above Exit.
                mnuRestore.Index = 0
                mnuRestore.Text = "Restore"

                'Set the context menu for this icon
                icoMarigold.ContextMenu = mnu


                Me.WindowState = FormWindowState.Minimized
                Thread.Sleep(200)
                Me.ShowInTaskbar = False ' The minimized form does not appear in the taskbar 
                Me.Visible = False 'The form no longer appears in the screen nor taskbar


        Catch ex As Exception
        End Try
        
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' End stops the process without further cleanup, so the icon is disposed first to take it
        ' out of the tray at once.
        icoMarigold.Dispose()
        End
    End Sub

    Private Sub mnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestore.Click
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        ' The tray icon shows only while the window is hidden.
        icoMarigold.Visible = False
    End Sub

End Class
