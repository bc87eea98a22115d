' Resolves the AppliesTo member for seven kinds of Excel conditional-format objects, each of which
' yields the range the format covers. The resolver advertises those seven subject type ids and the
' range result type. It is exported through MEF as an IElementResolver and registers one nested
' action per subject type in InitializeMetadata. During evaluation, each action's CanHandle
' matches one subject type id on the previous step's result. Its Execute makes a late-bound
' AppliesTo() call and wraps the returned object as a range result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container that imports that contract can create it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AppliesToResolver
    Inherits AbstractExcelCollectionResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AppliesTo"
        End Get
    End Property

    ''' <summary>
    ''' Returns one comma-separated string rather than a list. The seven ids are joined in order, in
    ''' the form a,b,...,g, with no leading or trailing comma. Each id here has a matching action
    ''' registered in InitializeMetadata, so adding a subject type means extending both places.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id + "," + _
                   ExcelColorScaleType.Id + "," + _
                   ExcelDatabarType.Id + "," + _
                   ExcelFormatConditionType.Id + "," + _
                   ExcelIconSetConditionType.Id + "," + _
                   ExcelTop10Type.Id + "," + _
                   ExcelUniqueValuesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every action registered below produces a range, so a single id is returned with no
    ''' separator.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

#Region "Type System"

    ''' <summary>
    ''' The id is Shared so it can be read without an instance. TypeId returns the same string, so
    ''' the type-level and instance-level ids always agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.appliesto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "appliesto"
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Fills the _actions list inherited from the base class with one action per subject type,
    ''' seven in all, each built with 0 as its attributes argument. Nothing here checks the list
    ''' first, so running this twice would register each action twice.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_aboveaverage_appliesto = New action_aboveaverage_appliesto(0)
        _actions.Add(action_aboveaverage_appliesto)

        Dim action_colorscale_appliesto = New action_colorscale_appliesto(0)
        _actions.Add(action_colorscale_appliesto)

        Dim action_databar_appliesto = New action_databar_appliesto(0)
        _actions.Add(action_databar_appliesto)

        Dim action_formatcondition_appliesto = New action_formatcondition_appliesto(0)
        _actions.Add(action_formatcondition_appliesto)

        Dim action_iconsetcondition_appliesto = New action_iconsetcondition_appliesto(0)
        _actions.Add(action_iconsetcondition_appliesto)

        Dim action_top10_appliesto = New action_top10_appliesto(0)
        _actions.Add(action_top10_appliesto)

        Dim action_uniquevalues_appliesto = New action_uniquevalues_appliesto(0)
        _actions.Add(action_uniquevalues_appliesto)
    End Sub

    ''' <summary>
    ''' Maps an above-average condition to the range it applies to.
    ''' </summary>
    Public Class action_aboveaverage_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous step's type id decides the result; the resolver, scope and context
        ''' arguments are not read.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Example: the previous result has TypeId ExcelAboveAverageType.Id, so CanHandle returns
        ''' True. Execute calls AppliesTo() on the wrapped condition, stores the returned object
        ''' wrapped by ExcelRangeType.Result and sets resolved to True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' pobj is typed Object, so AppliesTo() binds late. A receiver without that member
            ' raises a MissingMemberException at run time.
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a color scale to its range. The flow matches the above-average action; only the subject
    ''' type id differs.
    ''' </summary>
    Public Class action_colorscale_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a data bar to its range. The base constructor's subject id and the id tested in
    ''' CanHandle must match.
    ''' </summary>
    Public Class action_databar_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a general format condition to its range. Its subject type is distinct from the
    ''' specialised condition types, so it does not accept them.
    ''' </summary>
    Public Class action_formatcondition_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps an icon set condition to its range.
    ''' </summary>
    Public Class action_iconsetcondition_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            ' A Nothing returned by AppliesTo() is handed to ExcelRangeType.Result unchanged, with
            ' no check here.
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a top-10 condition to its range.
    ''' </summary>
    Public Class action_top10_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Maps a unique-values condition to its range; this is the last of the seven actions
    ''' registered in InitializeMetadata.
    ''' </summary>
    Public Class action_uniquevalues_appliesto
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Example: a previous result typed ExcelUniqueValuesType.Id becomes a range result typed
        ''' ExcelRangeType.Id, and the accessor is marked resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.AppliesTo()
            accessor.result = ExcelRangeType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
