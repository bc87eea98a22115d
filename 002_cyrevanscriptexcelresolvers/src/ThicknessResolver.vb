' Reads or writes the Thickness property of an Excel floor or walls subject through a script
' element named Thickness. Two actions, registered in InitializeMetadata, each accept a previous
' result of one of the two types listed in SubjectTypeIds. On a write, Execute takes the value as
' IntegerVal and hands the subject back. On a read, it wraps the current Thickness as an
' IntegerType result, the only type in ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

<Export(GetType(IElementResolver))>
Public Class ThicknessResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The floor and walls actions test different type ids, so at most one of them claims a given
    ''' previous result, provided those ids differ.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_floor_thickness(Nothing))
        _actions.Add(New action_walls_thickness(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Thickness"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFloorType.Id & "," & _
                   ExcelWallsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.thickness"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "thickness"
        End Get
    End Property

    ''' <summary>
    ''' Floor subject: the name "floor", ExcelFloorType.Id and IntegerType.Id passed to the base
    ''' constructor describe what this action accepts and returns.
    ''' </summary>
    Public Class action_floor_thickness
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("floor",
                        attributes,
                        ExcelFloorType.Id,
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the previous step's result carries the floor type id.
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim thickness = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Thickness = thickness
                ' Returning the floor result rather than the thickness keeps the chain on the same
                ' floor after a write, so a following step can act on it again.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim thickness = obj.Thickness
                ' Reads are wrapped as IntegerType, consistent with the integer value that a write
                ' takes through IntegerVal.
                accessor.result = IntegerType.Result(thickness)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same flow as the floor action for a walls subject matched by ExcelWallsType.Id; only the
    ''' subject type and constructor name differ.
    ''' </summary>
    Public Class action_walls_thickness
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("walls",
                        attributes,
                        ExcelWallsType.Id,
                        IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWallsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim thickness = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.Thickness = thickness
                ' After a write, the walls result itself is returned, not the new thickness.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim thickness = obj.Thickness
                accessor.result = IntegerType.Result(thickness)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
