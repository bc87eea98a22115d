' Exposes AddColorScale on a format-conditions collection to scripts. A single action with one
' integer parameter, the colour-scale type, is registered. It runs only when the previous step
' produced a format-conditions collection, and executes by calling AddColorScale on that object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System

''' <summary>
''' The MEF Export attribute makes this resolver discoverable through the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AddColorScaleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_formatconditions_addcolorscale = New action_formatconditions_addcolorscale(ResolverActionAttributes.None)

        ' The parameter is declared as an integer, but the value passed on is whatever
        ' ScriptUtils.ParseAccessorParam returns for the slot.
        Dim param1 = New ElementResolverParameter("ColorScaleType", IntegerType.Id, False)
        action_formatconditions_addcolorscale.Add(param1)
        _actions.Add(action_formatconditions_addcolorscale)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddColorScale"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFormatConditionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the generic ObjectType rather than a specific Excel type, so
            ' later steps see the returned colour-scale object only as an untyped object; Execute
            ' wraps it with ObjectType.Result to match.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addcolorscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addcolorscale"
        End Get
    End Property

    Public Class action_formatconditions_addcolorscale
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim result As Boolean

            ' Only the type id of the previous step's result is compared against the
            ' format-conditions type.
            result = If(accessor.prev.result.TypeId = ExcelFormatConditionsType.Id, True, False)

            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Only param1 is read, with no branch on argument count.
            Dim colorscaletype = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = obj.AddColorScale(colorscaletype)

            accessor.result = ObjectType.Result(result)
            ' Resolved is set right after result is assigned, so both are updated together once
            ' AddColorScale returns.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
