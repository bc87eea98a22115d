' Exposes three Excel automation properties to the scripting engine as element resolvers: a
' workbook's AutoUpdateFrequency (integer), the AutoUpdate flag of link formats and OLE objects
' (boolean), and a workbook's AutoUpdateSaveChanges (boolean). Each resolver is exported for MEF
' discovery and, in InitializeMetadata, fills its _actions list with one action per subject type
' it accepts. When an expression runs, an action's CanHandle checks that the preceding element
' produced the matching subject type. Execute then reads the property from the underlying object
' or writes the accessor's value to it. Both reads and writes go through late binding on Object
' variables.
Imports System.ComponentModel.Composition
Imports UIAOffice
Imports cyrevan.script.common


''' <summary>
''' The Export attribute lets an MEF container collect this class through the IElementResolver
''' contract, so no explicit registration call is needed.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoUpdateFrequencyResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is added, so a workbook is the only previous result this resolver's actions
    ''' accept.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata() 

        ' The attributes argument is 0 here and in every other action created in this file.
        Dim action_workbook_autoupdatefrequency As New action_workbook_autoupdatefrequency(0)
        _actions.Add(action_workbook_autoupdatefrequency)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return "AutoUpdateFrequency"
        End Get
    End Property

    ''' <summary>
    ''' Agrees with the subject type given to the action's base constructor; both name the workbook
    ''' type.
    ''' </summary>
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autoupdatefrequency"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance-level and type-level identifiers cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autoupdatefrequency"
        End Get
    End Property

    ''' <summary>
    ''' The constructor of this nested action fixes its subject and result types. CanHandle and
    ''' Execute then work on the previous element's result.
    ''' </summary>
    Public Class action_workbook_autoupdatefrequency
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous result, and the wrapped
            ' object is not inspected. A null Obj would therefore surface only in Execute.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects the assignment branch, and otherwise the property is read.
            ' Both branches mark the accessor resolved.
            If accessor.isSettingValue Then
                ' prev.workbook.AutoUpdateFrequency = value
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                ' The workbook is held as Object, so AutoUpdateFrequency is looked up at run time.
                ' A wrong member name or a non-workbook object fails only when this line executes.
                Dim workbook As Object = accessor.prev.result.Obj
                ' The script's integer has passed through UndoubleQuotes into a String, so the
                ' late-bound setter receives text that must be converted to the property's numeric
                ' type at run time.
                workbook.AutoUpdateFrequency = value
                ' After an assignment the result is the workbook itself, not the new value. For
                ' example, setting 5 leaves the result pointing at the workbook, so the expression
                ' keeps referring to the subject element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' prev.workbook.AutoUpdateFrequency
                Dim workbook As Object = accessor.prev.result.Obj
                Dim property_value As Object = workbook.AutoUpdateFrequency
                ' IntegerType.Result wraps the raw property value, so later elements see an
                ' integer-typed result rather than a bare Object.
                accessor.result = IntegerType.Result(property_value)
                accessor.resolved = True
            End If
            ' Returns the same object stored in accessor.result, so callers can use either the
            ' return value or the accessor.
            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Serves two subject types, each with its own action class. The two classes differ only in the
''' subject type id and the variable name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoUpdateResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_linkformat_autoupdate As New action_linkformat_autoupdate(0)
        _actions.Add(action_linkformat_autoupdate)
        Dim action_oleobject_autoupdate As New action_oleobject_autoupdate(0)
        _actions.Add(action_oleobject_autoupdate)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return "AutoUpdate"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list of both accepted subject type ids, and InitializeMetadata
            ' registers one action for each entry.
            Return ExcelLinkFormatType.Id & "," & ExcelOLEObjectType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autoupdate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autoupdate"
        End Get
    End Property

    Public Class action_linkformat_autoupdate
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches link formats only; OLE objects are matched by the sibling action, whose
            ' check mirrors this one.
            If accessor.prev.result.TypeId = ExcelLinkFormatType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script's boolean is turned into a String before the late-bound assignment
                ' below.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim linkformat As Object = accessor.prev.result.Obj
                linkformat.AutoUpdate = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim linkformat As Object = accessor.prev.result.Obj
                Dim property_value As Object = linkformat.AutoUpdate
                ' BooleanType.Result wraps whatever the AutoUpdate property returns as a
                ' boolean-typed result.
                accessor.result = BooleanType.Result(property_value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_oleobject_autoupdate
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim oleobject As Object = accessor.prev.result.Obj
                ' This is the same late-bound write as for link formats; on an object without
                ' AutoUpdate it fails only at run time.
                oleobject.AutoUpdate = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oleobject As Object = accessor.prev.result.Obj
                Dim property_value As Object = oleobject.AutoUpdate
                accessor.result = BooleanType.Result(property_value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Has the same shape as the frequency resolver, but for a boolean workbook property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoUpdateSaveChangesResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_workbook_autoupdatesavechanges As New action_workbook_autoupdatesavechanges(0)
        _actions.Add(action_workbook_autoupdatesavechanges)

    End Sub

    Overrides ReadOnly Property Name As String
        Get
            Return "AutoUpdateSaveChanges"
        End Get
    End Property

    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autoupdatesavechanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autoupdatesavechanges"
        End Get
    End Property

    Public Class action_workbook_autoupdatesavechanges
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim workbook As Object = accessor.prev.result.Obj
                ' Written through late binding with the String built from the boolean value, after
                ' which the result stays the workbook.
                workbook.AutoUpdateSaveChanges = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim workbook As Object = accessor.prev.result.Obj
                Dim property_value As Object = workbook.AutoUpdateSaveChanges
                accessor.result = BooleanType.Result(property_value)
                accessor.resolved = True
            End If
            ' Either branch sets resolved to True, so this action never returns normally with the
            ' accessor unresolved.
            Return accessor.result
        End Function
    End Class

End Class
