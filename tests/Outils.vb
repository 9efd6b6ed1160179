Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: the programs' folder, the registry key, SMTP servers, mail
''' files, and a hand for the windows that wait for an answer.</summary>
Module Outils
    Public ReadOnly Dossier As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Temp As String = Path.GetTempPath()

    ''' <summary>Writes the settings as frmParam saves them.</summary>
    Public Sub Regler(serveur As String, port As Integer)
        Using k = Registry.CurrentUser.CreateSubKey("Software\Elletia\SendMail")
            k.SetValue("Serveur", serveur)
            k.SetValue("Port", port.ToString)
            k.SetValue("ChkSecure", False)
            k.SetValue("TempAttente", 10, RegistryValueKind.DWord)
            k.SetValue("Programme", Path.Combine(Dossier, "SendMail.Exe"))
        End Using
    End Sub

    ''' <summary>Writes a file under the temp folder and returns its path.</summary>
    Public Function Fichier(nom As String, ParamArray lignes() As String) As String
        Dim chemin = Path.Combine(Temp, nom)
        File.WriteAllText(chemin, String.Join(vbCrLf, lignes) & vbCrLf)
        Return chemin
    End Function

    ''' <summary>A mail file from exp@example.com to one address, with a subject, the other lines
    ''' given, then a body line.</summary>
    Public Function FichierMail(dest As String, sujet As String, ParamArray autres() As String) As String
        Dim lignes = {"E" & vbTab & "exp@example.com", "D" & vbTab & dest, "S" & vbTab & sujet}.Concat(autres)
        Return Fichier(Unique("mail") & ".mail", lignes.Concat({"Corps"}).ToArray())
    End Function

    Public Function Unique(prefixe As String) As String
        Return prefixe & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Starts one of the built programs, as Shell does.</summary>
    Public Function Lancer(programme As String, arguments As String) As Process
        Return Process.Start(New ProcessStartInfo(Path.Combine(Dossier, programme), arguments) With {.UseShellExecute = False})
    End Function

    ''' <summary>Ends the programs started outside the test, such as GesErreurSendMail started by
    ''' SendMail. True when one was running.</summary>
    Public Function Arreter(motif As String) As Boolean
        Dim p = Process.Start("pkill", "-f " & motif)
        p.WaitForExit()
        Return p.ExitCode = 0
    End Function

    ''' <summary>Keeps the windows of this thread alive until the condition holds.</summary>
    Public Function Attendre(condition As Func(Of Boolean), secondes As Integer) As Boolean
        Dim fin = Now.AddSeconds(secondes)
        Do Until condition()
            If Now > fin Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    ''' <summary>Answers the next modal window (a MsgBox, a dialog) as a user would.</summary>
    Public Sub Repondre(action As Action(Of Form))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       action(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Calls a handler or a method that the forms keep to themselves.</summary>
    Public Function Appeler(objet As Object, nom As String, ParamArray arguments() As Object) As Object
        Return objet.GetType().GetMethod(nom, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(objet, arguments)
    End Function
End Module

''' <summary>The tests' SMTP server (smtp_test.py), on 127.0.0.1, keeping what it gets in a
''' maildir. With a user and a password, it asks for STARTTLS and AUTH.</summary>
Public Class ServeurSmtp
    Implements IDisposable
    Public ReadOnly Port As Integer
    Private ReadOnly Boite As String = Path.Combine(Temp, Unique("maildir"))
    Private ReadOnly Proc As Process

    Public Sub New(port As Integer, Optional identite As String = "")
        Me.Port = port
        Dim arguments = Path.Combine(Dossier, "smtp_test.py") & " " & port & " " & Boite & " " & identite
        Proc = Process.Start(New ProcessStartInfo("/usr/bin/python3", arguments) With {.UseShellExecute = False})
        Attendre(Function() Ouvert(), 15)
    End Sub

    Private Function Ouvert() As Boolean
        Try
            Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>The messages received whose text holds the marker.</summary>
    Public Function Recus(marqueur As String) As String()
        Dim nouveaux = Path.Combine(Boite, "new")
        If Not Directory.Exists(nouveaux) Then Return {}
        Return Directory.GetFiles(nouveaux).Select(Function(f) File.ReadAllText(f)).Where(Function(t) t.Contains(marqueur)).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
