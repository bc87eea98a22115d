' Exposes a Boolean PTCondition read for seven kinds of Excel conditional-format subjects, so a
' script step can ask any of them for that flag. InitializeMetadata puts one action per subject
' kind into the inherited _actions list. SubjectTypeIds advertises the same seven type ids, and
' ResultTypeIds advertises the single Boolean result. At run time an action's CanHandle accepts a
' step only when the previous step's result carries that action's subject type id. Execute then
' reads PTCondition from that result's object, wraps it as a Boolean result and marks the accessor
' resolved; the seven nested actions differ only in their subject name and type id.
Imports cyrevan.script.common

''' <summary>
''' The MEF export is what lets a composition container that gathers IElementResolver parts pick
''' this resolver up without a direct reference to the class.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PTConditionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action is built with Nothing for its attributes and added exactly once, and every
    ''' subject listed in SubjectTypeIds has one matching action here. Adding a subject kind means
    ''' adding a nested action, registering it here and extending SubjectTypeIds together.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' @subject: aboveaverage
        Dim action_aboveaverage_ptcondition As New action_aboveaverage_ptcondition(Nothing)
        Me._actions.Add(action_aboveaverage_ptcondition)

        ' @subject: colorscale
        Dim action_colorscale_ptcondition As New action_colorscale_ptcondition(Nothing)
        Me._actions.Add(action_colorscale_ptcondition)

        ' @subject: databar
        Dim action_databar_ptcondition As New action_databar_ptcondition(Nothing)
        Me._actions.Add(action_databar_ptcondition)

        ' @subject: formatcondition
        Dim action_formatcondition_ptcondition As New action_formatcondition_ptcondition(Nothing)
        Me._actions.Add(action_formatcondition_ptcondition)

        ' @subject: iconsetcondition
        Dim action_iconsetcondition_ptcondition As New action_iconsetcondition_ptcondition(Nothing)
        Me._actions.Add(action_iconsetcondition_ptcondition)

        ' @subject: top10
        Dim action_top10_ptcondition As New action_top10_ptcondition(Nothing)
        Me._actions.Add(action_top10_ptcondition)

        ' @subject: uniquevalues
        Dim action_uniquevalues_ptcondition As New action_uniquevalues_ptcondition(Nothing)
        Me._actions.Add(action_uniquevalues_ptcondition)

    End Sub

    ''' <summary>
    ''' Script-facing member name; every action below reads the member of this same name from its
    ''' subject object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PTCondition"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated with no spaces, listed in the same order as the actions are registered; the
    ''' seven ids give six commas.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id & "," & ExcelColorScaleType.Id & "," & ExcelDatabarType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelTop10Type.Id & "," & ExcelUniqueValuesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every action here yields a Boolean, so a single id covers them all.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to this resolver's id without an instance; TypeId returns the
    ''' same value for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ptcondition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ptcondition"
        End Get
    End Property

    ''' <summary>
    ''' Subject name, subject type id and result type id are fixed in the base constructor call; the
    ''' same three-part pattern repeats in every sibling action.
    ''' </summary>
    Public Class action_aboveaverage_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor is consulted, and only the immediately preceding result's TypeId. For
        ''' example, a previous result typed as colorscale returns False here and is left to the
        ''' matching sibling action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Relies on CanHandle having returned True, since PTCondition is read straight off the
        ''' previous object with no further check. The value goes through BooleanType.Result, and
        ''' resolved is set before returning, so the caller sees the same object in accessor.result
        ''' and as the return value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the colorscale type id.
    ''' </summary>
    Public Class action_colorscale_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the databar type id.
    ''' </summary>
    Public Class action_databar_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the format-condition type id.
    ''' </summary>
    Public Class action_formatcondition_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the icon-set-condition type id.
    ''' </summary>
    Public Class action_iconsetcondition_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the top10 type id.
    ''' </summary>
    Public Class action_top10_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same pattern as the aboveaverage action, keyed on the uniquevalues type id; it is the last
    ''' of the seven registered.
    ''' </summary>
    Public Class action_uniquevalues_ptcondition
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim result = prevObj.PTCondition
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
