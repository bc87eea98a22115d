' Exposes named integer constants for built-in Excel dialogs as script resolvers, with one class
' per constant. Each class is exported to MEF as an IElementResolver. Each declares a display
' name, a lowercase dotted Id, the dialog type as subject and the integer type as result, and
' registers one nested action in InitializeMetadata. That action accepts only accessors with no
' parameters. When executed, it wraps a fixed literal in an integer Result, stores it on the
' accessor, marks the accessor resolved and returns it. The classes share no state, and the
' accessor is the only object any of them changes.
Imports System.ComponentModel.Composition

Imports UIAOffice
Imports UIACore

Imports cyrevan.script.common

''' <summary>
''' Export registers this class with MEF under the IElementResolver contract, so it is found through
''' composition rather than referenced by name; without the attribute a catalog would not offer it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogAxesResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Empty, but public and parameterless so the MEF container can construct the exported
    ''' instance.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Appends this resolver's action to the inherited _actions list; the None attributes value is
    ''' handed unchanged to the action's base constructor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    ''' <summary>
    ''' Mixed-case script name; Id below holds the same words lowercased under the
    ''' excel.xlbuiltindialog prefix, so edit the two together.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogAxes"
        End Get
    End Property
    ''' <summary>
    ''' The result and subject ids here must match the last two arguments the nested action passes
    ''' to its base constructor, which takes subject first and result second.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so other code can get this resolver's identifier without an instance; TypeId returns
    ''' the same string from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogaxes"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every resolver in this file returns the same image key, constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Each outer class nests its own action_noparam, so these are distinct types, and the
    ''' unqualified name in InitializeMetadata binds to the one inside the same class.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Names the action noparam and declares the dialog type as its subject and the integer
            ' type as its result.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only the parameter count is tested; resolver, scope and context are ignored, so a bare
        ''' reference qualifies and any call with arguments gets False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        ''' <summary>
        ''' Reads no input except to write to the accessor: a zero-argument reference to
        ''' xlDialogAxes always resolves to an integer Result holding 78.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result = IntegerType.Result(78)
            ' The result is stored before the resolved flag is set, so anything that sees resolved
            ' as True also finds the value in place.
            accessor.result = result
            accessor.resolved = True
            ' Returns what was just stored on the accessor, so the caller and the accessor hold
            ' the same result.
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Same shape as the resolver above; only the name, Id and the literal 45 differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogBorderResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' One action is registered, and its CanHandle requires zero parameters, so this resolver
    ''' supplies nothing for calls with arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogBorder"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercased form of Name under the shared prefix: xlDialogBorder becomes
    ''' excel.xlbuiltindialog.xldialogborder.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogborder"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' True exactly when the accessor reports zero parameters; the If-and-fallthrough form is
        ''' equivalent to returning accessor.Has0Params directly.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Fixed literal 45; no Excel object or workbook is consulted, so the value does not
            ' depend on application state.
            Dim result As Result = IntegerType.Result(45)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for the name xlDialogCalculation, yielding 32 for a reference without arguments.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogCalculationResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The action list belongs to AbstractExcelResolver; this override only appends to it and
    ''' neither creates nor clears it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogCalculation"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Each Id in this file is distinct, and a new resolver copied from this pattern needs its own
    ''' Id as well as its own Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogcalculation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' For an accessor with arguments, such as xlDialogCalculation(1), this returns False and
        ''' Execute is not meant to run.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' A bare xlDialogCalculation therefore resolves to an integer Result of 32.
            Dim result As Result = IntegerType.Result(32)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Exported resolver mapping the name xlDialogCellProtection to 46.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogCellProtectionResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogCellProtection"
        End Get
    End Property
    ''' <summary>
    ''' Declares an integer result, in step with the IntegerType.Result call inside Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Keys this resolver to the built-in dialog type as its subject, the same id the action
    ''' declares.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogcellprotection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same zero-parameter gate as the other actions; the resolver, scope and context arguments
        ''' play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The value 46 lives only in this literal, so changing it changes what every reference
            ' to this name yields.
            Dim result As Result = IntegerType.Result(46)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for the name xlDialogChangeLink, returning 166.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChangeLinkResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Does no work; all metadata comes from InitializeMetadata and the read-only properties.
    ''' </summary>
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChangeLink"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' xlDialogChangeLink becomes excel.xlbuiltindialog.xldialogchangelink here, and TypeId hands
    ''' out this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchangelink"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Identical in structure to every other action_noparam in the file; only the literal in
    ''' Execute distinguishes it.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Wraps 166 through IntegerType.Result so the accessor receives a typed Result rather
            ' than a bare Integer.
            Dim result As Result = IntegerType.Result(166)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartAddData, whose zero-argument value is 392.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartAddDataResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Registers the single noparam action with no attributes set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartAddData"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercase Id built from the name: excel.xlbuiltindialog.xldialogchartadddata.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartadddata"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a reference without arguments; anything else yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 392, written to the accessor and returned unchanged.
            Dim result As Result = IntegerType.Result(392)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartLocation, yielding 527.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartLocationResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartLocation"
        End Get
    End Property
    ''' <summary>
    ''' Integer result type, matching the result id given to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Stays lowercase even though Name is mixed case, following the pattern of every other Id
    ''' here.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartlocation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Decides only on the parameter count, as in the other resolvers.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 527 sits next to 526 used for xlDialogChartType; the literals do not follow name
            ' order, so keep each with its own class.
            Dim result As Result = IntegerType.Result(527)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartOptionsDataLabelMultiple, yielding 724.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartOptionsDataLabelMultipleResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Longest name in the file; its Id below is the same text lowercased with the shared
            ' prefix.
            Return "xlDialogChartOptionsDataLabelMultiple"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartoptionsdatalabelmultiple"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Uses the shared constant image key like the other resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' A reference with no arguments passes; xlDialogChartOptionsDataLabelMultiple(0) would
        ''' not.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Always 724, independent of scope and context.
            Dim result As Result = IntegerType.Result(724)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartOptionsDataLabels, yielding 505.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartOptionsDataLabelsResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Like the others, registers exactly one action here, built with
    ''' ResolverActionAttributes.None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartOptionsDataLabels"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' excel.xlbuiltindialog.xldialogchartoptionsdatalabels, distinct from the DataLabelMultiple Id
    ''' above despite the shared stem.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartoptionsdatalabels"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects every accessor that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' 505, one less than the value used by the data table resolver below; each literal is
            ' independent.
            Dim result As Result = IntegerType.Result(505)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartOptionsDataTable, yielding 506.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartOptionsDataTableResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartOptionsDataTable"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declares the integer result; Execute must keep producing IntegerType results to
            ' agree with it.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Must stay distinct from every other Id in this file.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartoptionsdatatable"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters is the only accepted form.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Fixed at 506 and assigned straight to the accessor.
            Dim result As Result = IntegerType.Result(506)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartSourceData, yielding 540.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartSourceDataResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Adds the noparam action, the only way this resolver produces a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartSourceData"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' excel.xlbuiltindialog.xldialogchartsourcedata, the lowercase counterpart of Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartsourcedata"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only when the accessor has no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Resolves to the constant 540.
            Dim result As Result = IntegerType.Result(540)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartTrend, yielding 350.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartTrendResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartTrend"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Subject id matches the one passed by the nested action, keeping the resolver and its action
    ''' aligned.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercase Id, excel.xlbuiltindialog.xldialogcharttrend.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogcharttrend"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same parameter-count gate as all the other actions here.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 350; the returned object is the one left on accessor.result.
            Dim result As Result = IntegerType.Result(350)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartType, yielding 526.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartTypeResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Registers one action with no attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' excel.xlbuiltindialog.xldialogcharttype, returned again by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogcharttype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' False for any accessor with parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 526, adjacent to the 527 used by xlDialogChartLocation, so a copy-paste
            ' slip between the two classes would be easy to miss.
            Dim result As Result = IntegerType.Result(526)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogChartWizard, yielding 288.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogChartWizardResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogChartWizard"
        End Get
    End Property
    ''' <summary>
    ''' Integer result, consistent with Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' Lowercase Id, excel.xlbuiltindialog.xldialogchartwizard.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogchartwizard"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only the zero-parameter form is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 288 wrapped as an integer Result.
            Dim result As Result = IntegerType.Result(288)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogCheckboxProperties, yielding 435.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogCheckboxPropertiesResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' One noparam action registered with no attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogCheckboxProperties"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' excel.xlbuiltindialog.xldialogcheckboxproperties, the lowercased name with the shared
    ''' prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogcheckboxproperties"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts an accessor only when it has no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 435; neither resolver, scope nor context affects it.
            Dim result As Result = IntegerType.Result(435)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogClear, yielding 52.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogClearResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Appends the class's one noparam action to the inherited list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogClear"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property
    ''' <summary>
    ''' excel.xlbuiltindialog.xldialogclear, matching Name lowercased.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogclear"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters required, as for every action in the file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Constant 52, stored on the accessor, flagged resolved, then returned.
            Dim result As Result = IntegerType.Result(52)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
