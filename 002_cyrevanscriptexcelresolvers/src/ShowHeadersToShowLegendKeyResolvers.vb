' Each resolver exposes one boolean property of an Excel object to the script engine and is
' exported through MEF under the IElementResolver contract. A resolver fills the inherited
' _actions list with nested actions in InitializeMetadata, and declares the subject and result
' type ids it works with. At run time an action's CanHandle checks the type id of
' accessor.prev.result. Its Execute then either reads the property through late binding and wraps
' it with BooleanType.Result, or writes a value taken from accessor.value and hands back the
' previous result. All state passes through the accessor: prev.result is the input, and result and
' resolved are the outputs each Execute sets.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF composition container find this class as an IElementResolver
''' with no explicit registration, so removing it hides the resolver from anything importing that
''' contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowHeadersResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Only one action is added, so list objects are the only subject this resolver covers, which
    ''' matches the single id returned by SubjectTypeIds below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None is passed to the action constructor unchanged, which then
        ' forwards it to the ElementResolverAction base.
        Dim _listobject_showheaders As New action_listobject_showheaders(ResolverActionAttributes.None)
        _actions.Add(_listobject_showheaders)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the same member name that Execute reads and writes on the subject object.
            Return "ShowHeaders"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' SubjectTypeIds and the action's CanHandle must name the same type id. If they
            ' diverge, the resolver advertises a subject its action never accepts.
            Return [ExcelListObjectType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so callers can use the identifier without an instance. TypeId below returns this
    ''' same value, so the instance and shared ids cannot disagree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showheaders"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showheaders"
        End Get
    End Property
    ''' <summary>
    ''' One action binds a single subject type (list object) to a single result type (boolean) and
    ''' carries out both reading and writing for it.
    ''' </summary>
    Public Class action_listobject_showheaders
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The first argument is this action's label, and the two ids declare its input type
            ' and output type in that order.
            MyBase.New("listobject",
                       attributes,
                       ExcelListObjectType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding step's result is tested. Scope, context and
            ' resolver are ignored, so every list-object result is accepted and anything else is
            ' refused.
            If accessor.prev.result.TypeId = [ExcelListObjectType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' isSettingValue chooses between the assignment branch and the read branch. Both
            ' branches end with resolved set to True.
            If accessor.isSettingValue Then
                ' For example, a BooleanVal of True becomes "True" through VB's CType, and the
                ' result of ScriptUtils.UndoubleQuotes is then stored in a String variable. The
                ' setter therefore receives a string, not a Boolean.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' App is declared As Object, so ShowHeaders is bound late at run time. A subject
                ' object without that member fails here, not at compile time.
                App.ShowHeaders = v
                ' An assignment evaluates to the subject list object itself, not to the new flag
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                ' The raw value comes back untyped. BooleanType.Result wraps it into the boolean
                ' result type this action declares, with no check made here.
                Dim v As Object = App.ShowHeaders
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            ' The same value is returned and stored in accessor.result, so callers reading either
            ' one see the same object.
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This resolver has the same shape as the one above, but its subject is an icon set condition and
''' its property is ShowIconOnly.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowIconOnlyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so icon set conditions are the only subject, in line with
        ' SubjectTypeIds.
        Dim _iconsetcondition_showicononly As New action_iconsetcondition_showicononly(ResolverActionAttributes.None)
        _actions.Add(_iconsetcondition_showicononly)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowIconOnly"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return [ExcelIconSetConditionType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id and the ImageKeys value below are fixed strings that are independent of the
            ' property name casing used in Execute.
            Return "excel.showicononly"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showicononly"
        End Get
    End Property
    Public Class action_iconsetcondition_showicononly
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition",
                       attributes,
                       ExcelIconSetConditionType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' The previous result must carry the icon set condition type id. Any other type makes
            ' this return False, and Execute is not reached through this check.
            If accessor.prev.result.TypeId = [ExcelIconSetConditionType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is converted to text before assignment, so a False input is written
                ' as the string "False" run through UndoubleQuotes.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' This is a late-bound write on an Object. The value assigned is the String from
                ' the line above.
                App.ShowIconOnly = v
                ' On assignment the result is the unchanged previous result, which keeps the icon
                ' set condition as the value of this step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowIconOnly
                ' On a read, the property value is wrapped as a boolean result without any
                ' conversion here.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This resolver is exported like the others and targets the XML map type with the
''' ShowImportExportValidationErrors property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowImportExportValidationErrorsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim _xmlmap_showimportexportvalidationerrors As New action_xmlmap_showimportexportvalidationerrors(ResolverActionAttributes.None)
        _actions.Add(_xmlmap_showimportexportvalidationerrors)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowImportExportValidationErrors"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This id must stay equal to the one tested in CanHandle of the nested action.
            Return [ExcelXmlMapType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showimportexportvalidationerrors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showimportexportvalidationerrors"
        End Get
    End Property
    Public Class action_xmlmap_showimportexportvalidationerrors
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The "xmlmap" label together with the XML map and boolean ids describe the single
            ' input-to-output mapping this resolver supports.
            MyBase.New("xmlmap",
                       attributes,
                       ExcelXmlMapType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the type id of the previous result being the XML map id.
            If accessor.prev.result.TypeId = [ExcelXmlMapType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The same string conversion as the other setters applies here: True becomes
                ' "True" before being passed to the late-bound property.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' The member is resolved by name at run time on whatever object prev.result.Obj
                ' holds.
                App.ShowImportExportValidationErrors = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                ' This reads the current flag from the XML map object. The result is wrapped on
                ' the next line.
                Dim v As Object = App.ShowImportExportValidationErrors
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This resolver maps cube fields to their ShowInFieldList flag through one read/write action.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowInFieldListResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim _cubefield_showinfieldlist As New action_cubefield_showinfieldlist(ResolverActionAttributes.None)
        _actions.Add(_cubefield_showinfieldlist)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowInFieldList"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single id is returned here, unlike the comma-joined list in ShowLegendKeyResolver.
            Return [ExcelCubeFieldType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showinfieldlist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showinfieldlist"
        End Get
    End Property
    Public Class action_cubefield_showinfieldlist
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefield",
                       attributes,
                       ExcelCubeFieldType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Only cube field results pass this check. Other pivot-related types are rejected.
            If accessor.prev.result.TypeId = [ExcelCubeFieldType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The text form of accessor.value.BooleanVal, passed through UndoubleQuotes,
                ' becomes the value to assign.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' This is a late-bound assignment on the cube field object.
                App.ShowInFieldList = v
                ' On a write, the cube field stays the result of this step, not the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowInFieldList
                ' On a read, the value from the cube field is wrapped as a boolean result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This resolver targets pivot fields. Unlike its neighbours, its action has no write branch.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowingInAxisResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim _pivotfield_showinginaxis As New action_pivotfield_showinginaxis(ResolverActionAttributes.None)
        _actions.Add(_pivotfield_showinginaxis)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowingInAxis"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Pivot fields are the only subject, and CanHandle checks the same id.
            Return [ExcelPivotFieldType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showinginaxis"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showinginaxis"
        End Get
    End Property
    Public Class action_pivotfield_showinginaxis
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield",
                       attributes,
                       ExcelPivotFieldType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Any previous result with the pivot field type id is accepted, whatever the
            ' accessor's isSettingValue is.
            If accessor.prev.result.TypeId = [ExcelPivotFieldType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            ' There is no isSettingValue test, so every call, including one made during an
            ' assignment, only reads ShowingInAxis and never writes to the object.
            Dim App As Object = accessor.prev.result.Obj
            Dim v As Object = App.ShowingInAxis
            ' The read value is wrapped as a boolean. On this path accessor.result never holds the
            ' previous result.
            accessor.result = BooleanType.Result(v)
            ' resolved is set unconditionally, so the step always ends up resolved once Execute
            ' runs.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' This resolver exposes ShowInput on validation objects, with both read and write supported.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowInputResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim _validation_showinput As New action_validation_showinput(ResolverActionAttributes.None)
        _actions.Add(_validation_showinput)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowInput"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This id must match the one tested in action_validation_showinput.CanHandle.
            Return [ExcelValidationType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showinput"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showinput"
        End Get
    End Property
    Public Class action_validation_showinput
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("validation",
                       attributes,
                       ExcelValidationType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a validation object is accepted.
            If accessor.prev.result.TypeId = [ExcelValidationType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The boolean is turned into its text form and passed through UndoubleQuotes
                ' before being assigned.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' The late-bound setter on the validation object receives the String value.
                App.ShowInput = v
                ' On assignment the validation object itself is the outcome, not the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowInput
                ' On a read, the late-bound value is wrapped as the boolean result type.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' One property name is served for three subject types: single data label, data labels, and data
''' table. Each has its own action.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowLegendKeyResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Three actions are registered, and each CanHandle compares against a different type id, so at
    ''' most one of them accepts a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _datalabel_showlegendkey As New action_datalabel_showlegendkey(ResolverActionAttributes.None)
        _actions.Add(_datalabel_showlegendkey)
        Dim _datalabels_showlegendkey As New action_datalabels_showlegendkey(ResolverActionAttributes.None)
        _actions.Add(_datalabels_showlegendkey)
        Dim _datatable_showlegendkey As New action_datatable_showlegendkey(ResolverActionAttributes.None)
        _actions.Add(_datatable_showlegendkey)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowLegendKey"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three type ids are joined with commas in the same order the actions are
            ' registered. Each listed id has exactly one matching action below.
            Return [ExcelDataLabelType].Id + "," + [ExcelDataLabelsType].Id + "," + [ExcelDataTableType].Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showlegendkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showlegendkey"
        End Get
    End Property
    ''' <summary>
    ''' This is the single data label variant. Its Execute body is identical to the other two, and
    ''' only the type id differs.
    ''' </summary>
    Public Class action_datalabel_showlegendkey
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel",
                       attributes,
                       ExcelDataLabelType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' A result of the data labels or data table type fails here and is left to the sibling
            ' actions.
            If accessor.prev.result.TypeId = [ExcelDataLabelType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' A True value becomes "True" before assignment, as in every setter in this file.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                App.ShowLegendKey = v
                ' On a write, the data label object is kept as the result of this step.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowLegendKey
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' This is the data labels variant, distinguished from the single data label action only by the
    ''' type id it checks and declares.
    ''' </summary>
    Public Class action_datalabels_showlegendkey
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels",
                       attributes,
                       ExcelDataLabelsType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Matching is exact on the data labels type id, so a single data label never reaches
            ' this Execute.
            If accessor.prev.result.TypeId = [ExcelDataLabelsType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' The assignment is late-bound, so the same ShowLegendKey member name works on the
                ' data labels object without a typed reference.
                App.ShowLegendKey = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowLegendKey
                ' On a read, the raw value is wrapped as a boolean result, just like the single
                ' label path.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' This is the data table variant. It covers the third id listed in SubjectTypeIds.
    ''' </summary>
    Public Class action_datatable_showlegendkey
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datatable",
                       attributes,
                       ExcelDataTableType.Id,
                       BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' Only data table results are accepted here, which completes the three-way split
            ' across the actions.
            If accessor.prev.result.TypeId = [ExcelDataTableType].Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The text produced from the boolean value, after UndoubleQuotes, is what gets
                ' written.
                Dim v As String = ScriptUtils.UndoubleQuotes(CType(accessor.value.BooleanVal, String))
                Dim App As Object = accessor.prev.result.Obj
                ' This is a late-bound write of ShowLegendKey on the data table object.
                App.ShowLegendKey = v
                ' On assignment the data table stays the result, not the new flag value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim App As Object = accessor.prev.result.Obj
                Dim v As Object = App.ShowLegendKey
                ' On a read, the value is wrapped as a boolean. resolved is then set on this
                ' branch as on the write branch.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            ' The same object is returned and stored in accessor.result, so callers reading either
            ' one see the same value.
            Return accessor.result
        End Function
    End Class
End Class
