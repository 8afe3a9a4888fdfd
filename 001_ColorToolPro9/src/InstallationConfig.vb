' Acts as a custom installer that registers the assembly for COM during setup and unregisters it
' on removal, so the command class needs no separate registration step. Uninstall also removes two
' data files under c:\ctp_data and then the folder itself. Errors in either phase appear in a
' message box instead of being passed back to the setup program.
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Runtime.InteropServices

''' <summary>
''' RunInstaller(True) lets installutil and setup custom actions find and run this class.
''' </summary>
<RunInstaller(True)> _
Public Class InstallationConfig
    Inherits Installer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer.
    Private components As IContainer


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)


        Try


            ' The base installer runs first, so any child installers complete before COM
            ' registration starts.
            MyBase.Install(stateSaver)


            Dim rs As New RegistrationServices


            ' SetCodeBase records the assembly's file path in the registry, letting COM load it
            ' from the install folder without the global assembly cache.
            If rs.RegisterAssembly(Me.GetType.Assembly, AssemblyRegistrationFlags.SetCodeBase) = False Then


                ' The Catch below handles this exception, so a failed registration shows a message
                ' and setup continues.
                Throw New InstallException("Failed To Register for COM")


            End If


        Catch ex As Exception


            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Error during installation")


        End Try


    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        Try
            MyBase.Uninstall(savedState)

            Dim rs As New RegistrationServices
            If rs.UnregisterAssembly(Me.GetType.Assembly) = False Then

                Throw New InstallException("Failed To Unregister for COM")

            End If

            ' The file deletions have their own handler, so a failure there still allows the
            ' folder deletion to be attempted.
            If System.IO.Directory.Exists("c:\ctp_data") = True Then
                Try
                    System.IO.File.Delete("c:\ctp_data\prev.ctp")
                    System.IO.File.Delete("c:\ctp_data\unique.ctp")
                Catch c As Exception
                    Debug.WriteLine(c.Message)

                End Try
                Try
                    ' Directory.Delete without the recursive flag fails if any other files remain
                    ' in the folder, and that case is reported to the user as a message.
                    System.IO.Directory.Delete("c:\ctp_data")
                Catch en As Exception

                    MsgBox("The ColorTool Uninstaller could not delete C:\ctp_data : " & ControlChars.NewLine _
                           & en.Message & ControlChars.NewLine _
                           & "You may delete this folder manually.", _
                           MsgBoxStyle.Information, "Residual Files.")
                End Try

            End If


        Catch ex As Exception


            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Error during unistallation")


        End Try
    End Sub

End Class
