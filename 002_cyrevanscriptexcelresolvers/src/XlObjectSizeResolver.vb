' Resolves XlObjectSize, written with no arguments on an Excel-typed subject, to a value of type
' ExcelXlObjectSizeType. xlScreenSize, xlFitToPage and xlFullPage all declare that type as their
' subject. The exported resolver registers one action in InitializeMetadata, and CanHandle admits
' it only when there are no parameters. Execute then attaches a Result that carries only a type id
' to the accessor and sets the resolved flag.
Option Strict Off

Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class XlObjectSizeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlObjectSize"
		End Get
	End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlObjectSizeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlobjectsize"
        End Get
    End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xlobjectsize"
		End Get
	End Property


	' Nested Class
	
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlObjectSizeType.Id)
        End Sub

        ''' <summary>
        ''' Any argument makes this return False, and since this is the resolver's only action,
        ''' XlObjectSize used with arguments is not handled here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute does not repeat the argument check, and it returns the same object it stores
            ' in the accessor.
            Dim result = New Result
            result.TypeId = ExcelXlObjectSizeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
	
End Class
