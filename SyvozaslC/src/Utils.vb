Option Explicit On

''' <summary>
''' Non instanciable. All methods are shared.
''' Mots de passe SQL dérivés du nom d'utilisateur, et chiffrement en place des fichiers de
''' données locaux (travail hors connexion).
''' </summary>
Public NotInheritable Class Utils
    Private Shared ReadOnly fileKey As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("Syvoza.slC"))

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Transforme un texte (nom d'utilisateur) en mot de passe : toujours le même pour le même
    ''' texte, 64 chiffres hexadécimaux, sans retour à la ligne.
    ''' </summary>
    Public Shared Function ScrambleString(ByVal text As String) As String
        Dim sb As New StringBuilder()
        Using sha As SHA256 = SHA256.Create()
            For Each b As Byte In sha.ComputeHash(Encoding.UTF8.GetBytes("slC:" & text))
                sb.Append(b.ToString("X2"))
            Next
        End Using
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Chiffre le fichier en place (AES, vecteur d'initialisation en tête du fichier).
    ''' </summary>
    Public Shared Sub EncryptFile(ByVal fileName As String)
        Dim data As Byte() = File.ReadAllBytes(fileName)
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = fileKey
            aesAlg.GenerateIV()
            Using ms As New MemoryStream()
                ms.Write(aesAlg.IV, 0, aesAlg.IV.Length)
                Using cs As New CryptoStream(ms, aesAlg.CreateEncryptor(), CryptoStreamMode.Write)
                    cs.Write(data, 0, data.Length)
                End Using
                File.WriteAllBytes(fileName, ms.ToArray())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Déchiffre en place un fichier écrit par EncryptFile.
    ''' </summary>
    Public Shared Sub DecryptFile(ByVal fileName As String)
        Dim data As Byte() = File.ReadAllBytes(fileName)
        Using aesAlg As Aes = Aes.Create()
            Dim iv(aesAlg.BlockSize \ 8 - 1) As Byte
            Array.Copy(data, iv, iv.Length)
            aesAlg.Key = fileKey
            aesAlg.IV = iv
            Using ms As New MemoryStream()
                Using cs As New CryptoStream(ms, aesAlg.CreateDecryptor(), CryptoStreamMode.Write)
                    cs.Write(data, iv.Length, data.Length - iv.Length)
                End Using
                File.WriteAllBytes(fileName, ms.ToArray())
            End Using
        End Using
    End Sub
End Class
