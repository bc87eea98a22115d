' Provides xlFilterBottom as an integer constant with the value 0. It is attached to the
' ExcelXlFormatFilterTypesType subject. Metadata setup adds one action, and that action handles
' only parameterless references. On such a reference it records the integer on the accessor, sets
' resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.core
Imports cyrevan.script.excel
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))>
Public Class xlFilterBottomResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single OrderAsGiven action in _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '' Actions
        Dim noparam As New action_noparam(ResolverActionAttributes.OrderAsGiven)
        Me._actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shares the ExcelXlFormatFilterTypesType subject with xlFilterBottomPercentResolver, not the
    ''' format-condition-type subject the other constants use.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormatFilterTypesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatfiltertypes.xlfilterbottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlFilterBottomResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlFormatFilterTypesType and result IntegerType mirror the outer class;
            ' edit them in step.
            MyBase.New("noparam", attributes, ExcelXlFormatFilterTypesType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any parameters on the reference make this return False; only the bare form is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 0 here is a deliberate constant, not a default or missing result. It is
            ' returned in every case and left on the accessor with resolved set.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
