Namespace Passwordstate
    ''' <summary>
    ''' Re-encrypts the secret columns of a fixed list of tables, one table per call, from the key
    ''' in SystemSettings to a key pair that GenerateNewEncryptionKeys writes to web.config.
    ''' QueryOldInitialisationVector must run before any KeyRotation_ call, because ReEncryptTable
    ''' reads the old key from the shared fields. GenerateNewEncryptionKeys must have saved Secret1
    ''' before the first table is processed. The status methods only write ReEncryptionStatus rows
    ''' and never touch the data.
    ''' </summary>
    Public Class Upgrade7580

        ' The key and initialisation vector that the data is encrypted with now. The page reads them
        ' on every request, before any table of that request is re-encrypted.
        Private Shared oldKey As Byte()
        ''' <summary>
        ''' Being Shared, the fields are cleared whenever the application restarts, as ASP.NET does
        ''' after web.config is saved. After a restart they stay Nothing until
        ''' QueryOldInitialisationVector runs again.
        ''' </summary>
        Private Shared oldIV As Byte()

        ''' <summary>Reads the current key and initialisation vector from SystemSettings.</summary>
        Public Shared Sub QueryOldInitialisationVector()

            Using connection As SqliteConnection = Common.OpenConnection(),
                command As New SqliteCommand("SELECT EncryptionKey, InitialisationVector FROM SystemSettings", connection),
                reader As SqliteDataReader = command.ExecuteReader()

                ' Only the first SystemSettings row is read.
                reader.Read()
                ' Both columns must hold blobs. A NULL or text value makes these casts throw
                ' InvalidCastException.
                oldKey = CType(reader("EncryptionKey"), Byte())
                oldIV = CType(reader("InitialisationVector"), Byte())
            End Using

        End Sub

        ''' <summary>
        ''' Makes a new AES key and initialisation vector and saves them, as Base64 joined by a comma,
        ''' in web.config's Secret1 setting.
        ''' </summary>
        Public Shared Sub GenerateNewEncryptionKeys()

            ' Aes.Create gives a fresh random key and IV. With the default 256-bit key, Secret1 is
            ' 44 Base64 characters of key, a comma, and 24 of the 16-byte IV: 69 in all.
            Using aes As Aes = Aes.Create()
                Dim config As System.Configuration.Configuration = WebConfigurationManager.OpenWebConfiguration("~")
                ' The Secret1 entry must already exist in appSettings. For a missing key Settings
                ' returns Nothing, and setting Value then throws.
                config.AppSettings.Settings("Secret1").Value = Convert.ToBase64String(aes.Key) & "," & Convert.ToBase64String(aes.IV)
                ' Each call overwrites Secret1, so tables already re-encrypted under the previous
                ' pair could not be read with the new one. It belongs once per run, before the
                ' first table.
                config.Save()
            End Using

        End Sub

        ''' <summary>Sets one table's status: 0 in progress, 1 waiting, 2 done.</summary>
        Public Shared Sub UpdateTableStatus(TableName As String, Status As String)

            Using connection As SqliteConnection = Common.OpenConnection(),
                command As New SqliteCommand("UPDATE ReEncryptionStatus SET Status = @Status WHERE TableName = @TableName", connection)

                command.Parameters.AddWithValue("@Status", Status)
                command.Parameters.AddWithValue("@TableName", TableName)
                ' A TableName that no row has updates nothing and raises no error.
                command.ExecuteNonQuery()
            End Using

        End Sub

        ''' <summary>Sets every table back to waiting.</summary>
        Public Shared Sub ResetTableStatus()

            Using connection As SqliteConnection = Common.OpenConnection(),
                command As New SqliteCommand("UPDATE ReEncryptionStatus SET Status = 1", connection)

                ' Every row is reset, including rows already marked done.
                command.ExecuteNonQuery()
            End Using

        End Sub

        ''' <summary>
        ''' Each KeyRotation_ method names one table, then its key column, then the columns that
        ''' hold encrypted text.
        ''' </summary>
        Public Shared Sub KeyRotation_BackupSettings()
            ReEncryptTable("BackupSettings", "BackupSettingsID", "BackupPassword")
        End Sub

        Public Shared Sub KeyRotation_DiscoveryJobs()
            ReEncryptTable("DiscoveryJobs", "DiscoveryJobID", "JobName", "Description")
        End Sub

        Public Shared Sub KeyRotation_DiscoveryJobsACL()
            ReEncryptTable("DiscoveryJobsACL", "DiscoveryJobACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_DiscoveryScripts()
            ReEncryptTable("DiscoveryScripts", "DiscoveryScriptID", "Script")
        End Sub

        Public Shared Sub KeyRotation_HandshakeRequests()
            ReEncryptTable("HandshakeRequests", "HandshakeRequestID", "HostName", "Secret")
        End Sub

        Public Shared Sub KeyRotation_HostsACL()
            ReEncryptTable("HostsACL", "HostACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_PasswordHistory()
            ReEncryptTable("PasswordHistory", "PasswordHistoryID", "UserName", "Password")
        End Sub

        Public Shared Sub KeyRotation_PasswordLists()
            ReEncryptTable("PasswordLists", "PasswordListID", "PasswordList", "Description")
        End Sub

        Public Shared Sub KeyRotation_PasswordListsACL()
            ReEncryptTable("PasswordListsACL", "PasswordListACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_PasswordListTemplates()
            ReEncryptTable("PasswordListTemplates", "PasswordListTemplateID", "Description")
        End Sub

        Public Shared Sub KeyRotation_Passwords()
            ' Empty Notes values, like any empty column, are written back unchanged by
            ' ReEncryptTable.
            ReEncryptTable("Passwords", "PasswordID", "Title", "UserName", "Password", "Notes")
        End Sub

        Public Shared Sub KeyRotation_PasswordsACL()
            ReEncryptTable("PasswordsACL", "PasswordACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_PrivilegedAccounts()
            ReEncryptTable("PrivilegedAccounts", "PrivilegedAccountID", "UserName", "Password")
        End Sub

        Public Shared Sub KeyRotation_PrivilegedAccountsACL()
            ReEncryptTable("PrivilegedAccountsACL", "PrivilegedAccountACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_RemoteSessionCredentialsACL()
            ReEncryptTable("RemoteSessionCredentialsACL", "RemoteSessionCredentialACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_Scripts()
            ReEncryptTable("Scripts", "ScriptID", "Script")
        End Sub

        Public Shared Sub KeyRotation_ScriptsACL()
            ReEncryptTable("ScriptsACL", "ScriptACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_SecurityAdmins()
            ReEncryptTable("SecurityAdmins", "SecurityAdminID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_SecurityGroupsMembership()
            ReEncryptTable("SecurityGroupsMembership", "SecurityGroupMembershipID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_SelfDestruct()
            ReEncryptTable("SelfDestruct", "SelfDestructID", "Password")
        End Sub

        Public Shared Sub KeyRotation_SystemSettings()
            ' Only SMTPPassword is re-encrypted here. The EncryptionKey and InitialisationVector
            ' columns of this row are left as they are.
            ReEncryptTable("SystemSettings", "SystemSettingsID", "SMTPPassword")
        End Sub

        Public Shared Sub KeyRotation_UserAccounts()
            ReEncryptTable("UserAccounts", "UserAccountID", "UserName", "EmailAddress")
        End Sub

        Public Shared Sub KeyRotation_UserAccountPolicies()
            ReEncryptTable("UserAccountPolicies", "UserAccountPolicyID", "PolicySettings")
        End Sub

        Public Shared Sub KeyRotation_UserAccountPoliciesACL()
            ReEncryptTable("UserAccountPoliciesACL", "UserAccountPolicyACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_ValidationScripts()
            ReEncryptTable("ValidationScripts", "ValidationScriptID", "Script")
        End Sub

        Public Shared Sub KeyRotation_ValidationScriptsACL()
            ReEncryptTable("ValidationScriptsACL", "ValidationScriptACLID", "UserName")
        End Sub

        Public Shared Sub KeyRotation_WebServers()
            ReEncryptTable("WebServers", "WebServerID", "ServerName")
        End Sub

        ''' <summary>
        ''' Decrypts each of the columns in every row of the table with the old key and encrypts it with
        ''' the new one from web.config, in one transaction. An empty value stays empty.
        ''' </summary>
        Private Shared Sub ReEncryptTable(table As String, key As String, ParamArray columns As String())

            ' Read from a configuration opened afresh: WebConfigurationManager.AppSettings can keep the
            ' value that web.config held before GenerateNewEncryptionKeys saved it.
            Dim secret As String() = WebConfigurationManager.OpenWebConfiguration("~").AppSettings.Settings("Secret1").Value.Split(","c)
            ' All rows are read into memory first, so the updates below run with no reader open on
            ' the connection.
            Dim rows As New DataTable()

            ' Both objects keep the Aes defaults for mode and padding, which must match how the
            ' values were encrypted. One IV serves every value of the table.
            Using oldAes As Aes = Aes.Create(), newAes As Aes = Aes.Create(),
                connection As SqliteConnection = Common.OpenConnection(),
                transaction As SqliteTransaction = connection.BeginTransaction()

                ' If QueryOldInitialisationVector has not run since the last restart, oldKey is
                ' Nothing and this assignment throws ArgumentNullException.
                oldAes.Key = oldKey
                oldAes.IV = oldIV
                ' Secret1 must hold two Base64 parts split by a comma, as
                ' GenerateNewEncryptionKeys writes it. Without a comma, secret(1) throws
                ' IndexOutOfRangeException.
                newAes.Key = Convert.FromBase64String(secret(0))
                newAes.IV = Convert.FromBase64String(secret(1))

                ' For WebServers this gives SELECT WebServerID, ServerName FROM WebServers. Names
                ' are joined into the SQL as given, so only the fixed names of the wrappers reach
                ' it.
                Using adapter As New SqliteDataAdapter("SELECT " & key & ", " & String.Join(", ", columns) & " FROM " & table, connection)
                    adapter.Fill(rows)
                End Using

                ' For WebServers this gives UPDATE WebServers SET ServerName = @ServerName WHERE
                ' WebServerID = @key.
                Dim update As String = "UPDATE " & table & " SET " & String.Join(", ", columns.Select(Function(column) column & " = @" & column)) & " WHERE " & key & " = @key"
                For Each row As DataRow In rows.Rows
                    ' Microsoft.Data.Sqlite refuses to run a command on a connection with a
                    ' pending transaction unless the command is given that transaction.
                    Using command As New SqliteCommand(update, connection, transaction)
                        command.Parameters.AddWithValue("@key", row(key))
                        For Each column As String In columns
                            Dim value As String = row(column).ToString()
                            ' DBNull.ToString gives an empty string, so NULL and empty values are
                            ' both written back as they were read and never passed to ReEncrypt.
                            command.Parameters.AddWithValue("@" & column, If(value = "", row(column), ReEncrypt(value, oldAes, newAes)))
                        Next
                        ' If ReEncrypt throws, for example on a value that is not Base64 or fails
                        ' to decrypt, the transaction is disposed without Commit. Every row of
                        ' this table is then rolled back.
                        command.ExecuteNonQuery()
                    End Using
                Next
                ' The commit comes only after every row is updated, so a table is re-encrypted
                ' entirely or not at all.
                transaction.Commit()
            End Using

        End Sub

        ''' <summary>
        ''' The value goes from Base64 to decrypted bytes to re-encrypted bytes to Base64, without
        ''' passing through a string, so the plaintext's encoding never matters. For example,
        ''' "s3cret!" is 7 bytes, padded to one 16-byte block, so it is 24 Base64 characters both
        ''' before and after.
        ''' </summary>
        Private Shared Function ReEncrypt(value As String, oldAes As Aes, newAes As Aes) As String

            Dim data As Byte() = Convert.FromBase64String(value)
            ' Fresh transforms for each value start every value from the IV, so each value is
            ' encrypted on its own.
            Using decryptor As ICryptoTransform = oldAes.CreateDecryptor(), encryptor As ICryptoTransform = newAes.CreateEncryptor()
                data = decryptor.TransformFinalBlock(data, 0, data.Length)
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
            End Using

        End Function

    End Class
End Namespace
