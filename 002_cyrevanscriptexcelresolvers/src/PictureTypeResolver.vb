Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported through MEF. Unlike the read-only resolvers, every action here supports both
''' reading and assigning PictureType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PictureTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Five subjects are registered. They do not share one result type, so each action declares
    ''' its own.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' Floor.PictureType
        Dim action_floor_picturetype As New action_floor_picturetype(0)
        ' Each action is built with an attributes value of 0 and added to the inherited _actions
        ' list, which holds this resolver's actions; an action that is not added here is not part
        ' of the resolver.
        _actions.Add(action_floor_picturetype)

        ' LegendKey.PictureType
        Dim action_legendkey_picturetype As New action_legendkey_picturetype(0)
        ' Legend key is the only subject whose read value is tagged as integer rather than object
        ' or the chart picture type enum.
        _actions.Add(action_legendkey_picturetype)

        ' Point.PictureType
        Dim action_point_picturetype As New action_point_picturetype(0)
        ' Point and series both wrap their read value in the chart picture type enum, so they
        ' share a result type id.
        _actions.Add(action_point_picturetype)

        ' Series.PictureType
        Dim action_series_picturetype As New action_series_picturetype(0)
        _actions.Add(action_series_picturetype)

        ' Walls.PictureType
        Dim action_walls_picturetype As New action_walls_picturetype(0)
        ' The five actions check their subjects independently: each CanHandle compares the
        ' previous result against its own subject type id only.
        _actions.Add(action_walls_picturetype)

#End Region ' actions

    End Sub

    ''' <summary>
    ''' Element name that this resolver reports for the property its actions read and assign.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PictureType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated list that must cover all five subject types registered above.
            Return ExcelFloorType.Id & "," & ExcelLegendKeyType.Id & "," & ExcelPointType.Id & "," & ExcelSeriesType.Id & "," & ExcelWallsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Floor and walls map to the object type, legend key to integer, and point and
            ' series to the chart picture type enum. All three therefore appear here.
            Return ObjectType.Id & "," & IntegerType.Id & "," & ExcelXlChartPictureTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string, so
    ''' changing it here changes both.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.picturetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key with no comma list, unlike SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "picturetype"
        End Get
    End Property

#Region "actions"

    ''' <summary>
    ''' Handles PictureType on a floor. The previous chain result must be tagged as a floor, and a
    ''' read yields an object-typed result.
    ''' </summary>
    Public Class action_floor_picturetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the action name, the attributes, the subject type id that
            ' CanHandle matches and the result type id that the getter's wrapper produces.
            MyBase.New("floor", attributes, ExcelFloorType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' accessor.prev is read with no null check, so this test needs a preceding element in the
        ''' chain.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged as a floor.
            If accessor.prev.result.TypeId = ExcelFloorType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The setter branch runs when the script assigns to PictureType. Otherwise the
            ' property is read.
            If accessor.isSettingValue Then
                ' params, actions
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                ' Obj is the underlying floor, typed Object, so the PictureType assignment below
                ' is late bound and resolved at run time; it throws if the object has no such
                ' property.
                Dim floor As Object = accessor.prev.result.Obj
                ' arg1 is a string, and any conversion to the property's own type happens inside
                ' the late-bound call.
                floor.PictureType = arg1
                ' no mapping
                accessor.result = accessor.prev.result
                ' The result is the floor itself rather than the assigned value, so the chain
                ' keeps working on the same object after the assignment.
                accessor.resolved = True
            Else
                ' The getter takes nothing from accessor.value and only reads from the previous
                ' result's object.
                Dim floor As Object = accessor.prev.result.Obj
                ' params, actions
                Dim pv As Object = floor.PictureType
                ' mapping
                accessor.result = ObjectType.Result(pv)
                ' The ObjectType wrapper tags pv with ObjectType.Id, which matches the result type
                ' passed to the base constructor.
                accessor.resolved = True
            End If
            ' Both branches set accessor.result and resolved before this point, so the returned
            ' value always equals what is stored on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The flow matches the floor action, except that the setter reads IntegerVal and the getter
    ''' wraps the value with IntegerType.
    ''' </summary>
    Public Class action_legendkey_picturetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same setter-or-getter split as the floor action.
            If accessor.isSettingValue Then
                ' params, actions
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim legendkey As Object = accessor.prev.result.Obj
                ' By this point the integer value has been passed through UndoubleQuotes and
                ' stored as a string, and this late-bound assignment receives that string.
                legendkey.PictureType = arg1
                ' no mapping
                accessor.result = accessor.prev.result
                ' Returning the previous result keeps the legend key as the current chain object.
                accessor.resolved = True
            Else
                Dim legendkey As Object = accessor.prev.result.Obj
                ' params, actions
                Dim pv As Object = legendkey.PictureType
                ' mapping
                accessor.result = IntegerType.Result(pv)
                ' For a read, pv is whatever PictureType returns, and IntegerType.Result tags it
                ' with IntegerType.Id, the result type given to the base constructor.
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles point subjects and reads AnyVal for assignment, as the floor and walls actions do.
    ''' </summary>
    Public Class action_point_picturetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The result type here is the chart picture type enum, the same as for series.
            MyBase.New("point", attributes, ExcelPointType.Id, ExcelXlChartPictureTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPointType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' params, actions
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim point As Object = accessor.prev.result.Obj
                ' A late-bound assignment on the point object, with any conversion happening at
                ' run time.
                point.PictureType = arg1
                ' no mapping
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim point As Object = accessor.prev.result.Obj
                ' params, actions
                Dim pv As Object = point.PictureType
                ' mapping
                accessor.result = ExcelXlChartPictureTypeType.Result(pv)
                ' The enum wrapper, not ObjectType, tags the read value, so later elements in the
                ' chain see the enum type id.
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The code is the same as the point action apart from the subject type id that it checks and
    ''' passes to the base.
    ''' </summary>
    Public Class action_series_picturetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlChartPictureTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged as a series.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' params, actions
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim series As Object = accessor.prev.result.Obj
                ' A late-bound assignment, so a series object without a PictureType member fails
                ' only when this line runs.
                series.PictureType = arg1
                ' no mapping
                accessor.result = accessor.prev.result
                ' The series stays the current chain object after assignment.
                accessor.resolved = True
            Else
                Dim series As Object = accessor.prev.result.Obj
                ' params, actions
                Dim pv As Object = series.PictureType
                ' mapping
                accessor.result = ExcelXlChartPictureTypeType.Result(pv)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Mirrors the floor action, including the object-typed result.
    ''' </summary>
    Public Class action_walls_picturetype
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("walls", attributes, ExcelWallsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only ExcelWallsType.Id, so a floor result is rejected here even though both
            ' actions produce object results.
            If accessor.prev.result.TypeId = ExcelWallsType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The setter branch assigns and returns the walls object. The getter branch wraps
            ' the read value.
            If accessor.isSettingValue Then
                ' params, actions
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim walls As Object = accessor.prev.result.Obj
                ' A late-bound assignment of the string argument to the walls object.
                walls.PictureType = arg1
                ' no mapping
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim walls As Object = accessor.prev.result.Obj
                ' params, actions
                Dim pv As Object = walls.PictureType
                ' mapping
                accessor.result = ObjectType.Result(pv)
                ' Uses the same ObjectType wrapping as the floor getter, which matches the
                ' ObjectType.Id passed to the base constructor.
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
