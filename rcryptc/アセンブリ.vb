Imports System.IO
Imports System.Reflection

Public Class アセンブリ

    ' 実行ファイル名
    Public Shared ReadOnly Property コマンド As String
        Get
            ' The name is taken from the running process's main module with the extension removed.
            ' The help text therefore shows whatever file name the program was actually started
            ' under, even if the executable was renamed.
            Return Path.GetFileNameWithoutExtension(Process.GetCurrentProcess().MainModule.FileName)
        End Get
    End Property

    Public Shared ReadOnly Property タイトル As String
        Get
            ' GetExecutingAssembly refers to the assembly that contains this code, so the values
            ' come from this program's own assembly attributes. The same lookup and null fallback
            ' is repeated for each property below.
            Dim result As AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)
            Return If(result Is Nothing, "", result.Title)
        End Get
    End Property

    Public Shared ReadOnly Property 製品名 As String
        Get
            Dim result As AssemblyProductAttribute = CType(Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
            Return If(result Is Nothing, "", result.Product)
        End Get
    End Property

    Public Shared ReadOnly Property 会社名 As String
        Get
            Dim result As AssemblyCompanyAttribute = CType(Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
            Return If(result Is Nothing, "", result.Company)
        End Get
    End Property

    Public Shared ReadOnly Property 著作権 As String
        Get
            Dim result As AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
            Return If(result Is Nothing, "", result.Copyright)
        End Get
    End Property

    Public Shared ReadOnly Property 製品バージョン As String
        Get
            Dim result As AssemblyInformationalVersionAttribute = CType(Attribute.GetCustomAttribute(Assembly.GetExecutingAssembly(), GetType(AssemblyInformationalVersionAttribute)), AssemblyInformationalVersionAttribute)
            Return If(result Is Nothing, "", result.InformationalVersion)
        End Get
    End Property

End Class
