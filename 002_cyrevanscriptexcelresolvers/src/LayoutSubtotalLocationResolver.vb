' Maps the LayoutSubtotalLocation member for both cube fields and pivot fields, reading it into an
' ExcelXlSubtototalLocationTypeType result or assigning it from a script value. The exported
' resolver registers two actions in InitializeMetadata, one per subject type. For a given step,
' each action checks the type id of the previous result, so only the action for that subject runs.
' Both share the same read and write logic and differ only in their subject type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice

<Export(GetType(IElementResolver))>
Public Class LayoutSubtotalLocationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The cube-field variant; the base constructor records the cubefield tag with its subject and
    ''' result ids.
    ''' </summary>
    Public Class action_cubefield_layoutsubtotallocation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlSubtototalLocationTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides here; the resolver, scope and context
            ' arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the value comes from AnyVal through UndoubleQuotes and is written to
            ' the wrapped object. The accessor's result is left as the previous result, so a chain
            ' continues on the same cube field.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutSubtotalLocation = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.LayoutSubtotalLocation
                ' On read the raw property value is wrapped in the subtotal-location type and the
                ' accessor is marked resolved.
                accessor.result = ExcelXlSubtototalLocationTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The pivot-field variant has the same Execute logic; only the subject id checked in CanHandle
    ''' and passed to the base constructor differs.
    ''' </summary>
    Public Class action_pivotfield_layoutsubtotallocation
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlSubtototalLocationTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutSubtotalLocation = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.LayoutSubtotalLocation
                accessor.result = ExcelXlSubtototalLocationTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        ' Each action is built with Nothing attributes, and their CanHandle checks use different
        ' type ids, so a given previous result is accepted by at most one of them.
        Dim action_cubefield_layoutsubtotallocation = New action_cubefield_layoutsubtotallocation(Nothing)
        _actions.Add(action_cubefield_layoutsubtotallocation)

        Dim action_pivotfield_layoutsubtotallocation = New action_pivotfield_layoutsubtotallocation(Nothing)
        _actions.Add(action_pivotfield_layoutsubtotallocation)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LayoutSubtotalLocation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Two subject ids joined by a comma, matching the two registered actions; this list
            ' and InitializeMetadata must stay in step when a subject type is added.
            Return ExcelCubeFieldType.Id & "," & ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSubtototalLocationTypeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.layoutsubtotallocation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "layoutsubtotallocation"
        End Get
    End Property
End Class
