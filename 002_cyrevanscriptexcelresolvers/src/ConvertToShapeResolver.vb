' Exposes a freeform builder's ConvertToShape method as a scriptable member with no arguments that
' yields an Excel shape. The exported resolver registers one parameterless action. CanHandle
' accepts the call when the preceding value is a freeform builder. Execute invokes the method and
' wraps what it returns as a shape, so later steps in the chain receive a shape-typed value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
    Public Class ConvertToShapeResolver
    Inherits AbstractExcelResolver


#Region "Actions"
    Protected Overrides Sub InitializeMetadata()

        ' No parameters are added, so the action describes a call with no arguments.
        Dim action_freeformbuilder_converttoshape As New action_freeformbuilder_converttoshape(ResolverActionAttributes.None)

        _actions.Add(action_freeformbuilder_converttoshape)

    End Sub

#End Region


#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ConvertToShape"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFreeformBuilderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.converttoshape"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ConvertToShapeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "converttoshape"
        End Get
    End Property

#End Region


#Region "Action Definitions"

    Public Class action_freeformbuilder_converttoshape
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("freeformbuilder", attributes, ExcelFreeformBuilderType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelFreeformBuilderType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object

            Dim freeformbuilder As Object = accessor.prev.result.Obj
            ' The method is bound at run time, and its returned object is not checked before being
            ' wrapped.
            Dim retVal = freeformbuilder.ConvertToShape()
            ' Wrapping with ExcelShapeType gives the result the shape type id, so a following
            ' step's type-id check sees a shape rather than a generic object.
            accessor.result = ExcelShapeType.Result(retVal)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region


End Class
