' Makes xlMicrosoftWord a constant member of ExcelXlMSApplicationType that evaluates to the
' integer 1 when used with no arguments. The class is picked up through its MEF Export. The single
' action registered in InitializeMetadata accepts only access without arguments. In Execute, it
' stores IntegerType.Result(1) as the accessor's result, then flags the accessor resolved and
' returns the result.
Option Strict Off

Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xlMicrosoftWordResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantAttributes)
		_actions.Add(action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlMicrosoftWord"
		End Get
	End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' SubjectTypeIds here equals the ResultTypeIds of XlMSApplicationResolver, which ties this
    ''' constant to the value that resolver produces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlMSApplicationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlmsapplication.xlmicrosoftword"
        End Get
    End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property


	' Nested Class
	
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlMSApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 1 is also returned by xlOLEEmbed, xlScreenSize, xlVerbPrimary and
            ' xlDownThenOver; integers repeat across subject types but never within one.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
	
End Class
