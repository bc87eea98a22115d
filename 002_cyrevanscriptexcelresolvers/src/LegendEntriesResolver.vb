' Resolves a LegendEntries step in a script path when the previous step produced a legend object,
' and returns either the whole entries collection or one entry as a generic ObjectType result.
' InitializeMetadata registers one nested action and gives it one declared parameter, Index. The
' action's CanHandle looks only at the previous result's TypeId. Its Execute then reads the member
' through late binding and marks the accessor resolved. Name, SubjectTypeIds, ResultTypeIds, Id,
' TypeId and ImageKeys return fixed strings that describe this legend-to-object mapping.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.enums

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container that imports that contract can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class LegendEntriesResolver

    Inherits AbstractExcelResolver

    '
    ' Constructor
    ' 

    Public Sub New()
        MyBase.New()
    End Sub

    '
    ' InitializeMetadata
    ' 

    Protected Overrides Sub InitializeMetadata()

        ' action_legend_legendentries
        Dim action_legend_legendentries_0 As New action_legend_legendentries(0)
        ' This one declared parameter, named Index and typed ObjectType.Id, corresponds to the
        ' one-parameter branch in Execute.
        Dim action_legend_legendentries_0_param_0 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_legend_legendentries_0.Add(action_legend_legendentries_0_param_0)
        _actions.Add(action_legend_legendentries_0)

    End Sub

    ' 
    ' Name
    ' 

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LegendEntries"
        End Get
    End Property

    ' 
    ' SubjectTypeIds
    ' 

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Matches the subject type that the nested action passes to its base constructor and
            ' checks in CanHandle.
            Return ExcelLegendType.Id
        End Get
    End Property

    ' 
    ' ResultTypeIds
    ' 

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ' 
    ' Id
    ' 

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.legendentries"
        End Get
    End Property

    ' 
    ' TypeId
    ' 

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ' 
    ' ImageKeys
    ' 

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "legendentries"
        End Get
    End Property

    ' 
    ' action_legend_legendentries
    ' 

    Public Class action_legend_legendentries

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "legend" label and the two type ids mirror the outer resolver's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("legend", attributes, ExcelLegendType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous step's result type is checked here; the accessor's own parameters
            ' play no part in the match.
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj

                ' With no parameters, the whole LegendEntries member is read through late binding,
                ' and a missing member raises an exception at run time.
                Dim value As Object = obj.LegendEntries

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The first accessor parameter goes through ScriptUtils.ParseAccessorParam, and
                ' the parsed value, not the raw one, is what the member receives.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' A late-bound call with one argument, so the argument's meaning is left to the
                ' underlying object's LegendEntries member.
                Dim value As Object = obj.LegendEntries(param1)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If

            ' If neither Has0Params nor Has1Params holds, no branch runs: resolved is not set, and
            ' whatever accessor.result already held is returned.
            Return accessor.result
        End Function

    End Class

End Class
