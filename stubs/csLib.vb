' Stand-in for the core of the csLib framework library, which is not to be had here: only the
' members that AppHost calls.
Imports System.Runtime.CompilerServices

Namespace csLib

    Public Module StringExtensions

        ' Compares two strings, ignoring case.
        <Extension()>
        Public Function EqualsTo(ByVal value As String, ByVal other As String) As Boolean
            Return String.Equals(value, other, StringComparison.OrdinalIgnoreCase)
        End Function

    End Module

    Public Class Utils

        ' True while a debugger is attached.
        Public Shared Function IsRunInIDE() As Boolean
            Return Debugger.IsAttached
        End Function

        ' The appSettings key UAT of the program's config file.
        Public Shared Function IsUAT() As Boolean
            Return CBoolDef(ConfigurationManager.AppSettings("UAT"), False)
        End Function

        ' The value as Boolean; the default when it is Nothing, DBNull or unreadable.
        Public Shared Function CBoolDef(ByVal value As Object, ByVal defaultValue As Boolean) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Try
                Return CBool(value)
            Catch ex As InvalidCastException
                Return defaultValue
            End Try
        End Function

    End Class

    Public Class DataSourceInfo
    End Class

End Namespace
