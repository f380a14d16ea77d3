Namespace Passwordstate
    ''' <summary>
    ''' Shared helpers that every page class reaches for: one opens the database connection and one
    ''' builds the theme's style block.
    ''' </summary>
    Public Class Common

        ''' <summary>
        ''' The style block that the pages put into their head: the theme classes' colours and font,
        ''' as SystemSettings holds them.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String

            Using connection As SqliteConnection = OpenConnection(),
                command As New SqliteCommand("SELECT BackgroundColour, ContentAreaColour, BorderColour, HeadingFont, HeadingFontColour FROM SystemSettings", connection),
                reader As SqliteDataReader = command.ExecuteReader()

                ' Only the first SystemSettings row is used. With no row, Read returns False and
                ' reading the columns below throws.
                reader.Read()
                ' Doubled braces are literal braces in String.Format, so a BackgroundColour of
                ' #010101 gives .PageBackground { background-color: #010101; }. The lines are
                ' joined with the server's newline, and PageTests matches that exact text.
                Return String.Join(System.Environment.NewLine,
                    "<style type=""text/css"">",
                    String.Format(".PageBackground {{ background-color: {0}; }}", reader("BackgroundColour")),
                    String.Format(".contentAreaBackgroundBorderColor {{ background-color: {0}; border-color: {1}; }}", reader("ContentAreaColour"), reader("BorderColour")),
                    String.Format(".contentAreaBorderColor {{ border-color: {0}; }}", reader("BorderColour")),
                    String.Format(".headingTextFont {{ font-family: {0}; color: {1}; }}", reader("HeadingFont"), reader("HeadingFontColour")),
                    "</style>")
            End Using

        End Function

        ''' <summary>An open connection to the database that web.config names.</summary>
        Friend Shared Function OpenConnection() As SqliteConnection
            ' The caller owns the returned connection and must dispose it, as every caller shown
            ' does with Using.
            Dim connection As New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
            connection.Open()
            Return connection
        End Function

    End Class
End Namespace
