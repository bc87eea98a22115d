' Resolves xlFitToPage on a value of type ExcelXlObjectSizeType to the fixed integer 2. Its Id
' extends "excel.xlobjectsize", the Id of the XlObjectSize resolver. The exported class registers
' one constant-flagged action. That action's CanHandle requires the accessor to have no
' parameters, and its Execute stores IntegerType.Result(2) as the accessor's result and sets
' resolved.
Option Strict Off

Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xlFitToPageResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.ConstantAttributes)
		_actions.Add(action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlFitToPage"
		End Get
	End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlObjectSizeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlobjectsize.xlfittopage"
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
            ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds
            ' above; changing one without the other would make the action describe different types
            ' from its resolver.
            MyBase.New("noparam", attributes, ExcelXlObjectSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Among the object-size constants here, xlScreenSize gives 1, this one gives 2 and
            ' xlFullPage gives 3.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
	
End Class
