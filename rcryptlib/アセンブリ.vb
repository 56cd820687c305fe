' Reads the title, product and company attributes of the assembly that holds this code, which is
' this library and not necessarily the running application. Each property looks the attribute up
' again on every get, with nothing cached, and returns an empty string when the attribute is
' absent.
Imports System.Reflection

Public Class アセンブリ

	''' <summary>
	''' アセンブリ情報（アプリケーション名）を取得する
	''' </summary>
	Public Shared ReadOnly Property タイトル As String
		Get
			' GetCustomAttribute returns Nothing when the attribute is not declared, so the cast
			' yields Nothing rather than throwing.
			Dim attr = CType(Attribute.GetCustomAttribute(Reflection.Assembly.GetExecutingAssembly(), GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)

			If Not attr Is Nothing Then
				Return attr.Title
			End If

			' A missing title gives an empty string, so callers need no Nothing check.
			Return ""

		End Get
	End Property

	''' <summary>
	''' アセンブリ情報（製品名）を取得する
	''' </summary>
	Public Shared ReadOnly Property 製品名 As String
		Get
			Dim attr = CType(Attribute.GetCustomAttribute(Reflection.Assembly.GetExecutingAssembly(), GetType(AssemblyProductAttribute)), AssemblyProductAttribute)

			If Not attr Is Nothing Then
				Return attr.Product
			End If
			Return ""

		End Get
	End Property

	''' <summary>
	''' アセンブリ情報（会社名）を取得する
	''' </summary>
	Public Shared ReadOnly Property 会社名 As String
		Get
			Dim attr = CType(Attribute.GetCustomAttribute(Reflection.Assembly.GetExecutingAssembly(), GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)

			If Not attr Is Nothing Then
				Return attr.Company
			End If
			Return ""

		End Get
	End Property

End Class
