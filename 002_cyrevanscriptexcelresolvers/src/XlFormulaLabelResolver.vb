' Exposes an Excel formula-label enumeration to the script engine through three resolvers, each
' exported for MEF composition as an IElementResolver. XlFormulaLabelResolver takes an Excel
' subject and yields an empty Result typed as ExcelXlFormulaLabelType.Id. xlColumnLabelsResolver
' and xlMixedLabelsResolver accept exactly that type as their subject and yield the fixed integers
' 2 and 3. The chain holds only while the parent's result type id equals the subject type id the
' constant resolvers declare. Each resolver registers one nested action that accepts parameterless
' access and writes its answer onto the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Leaf resolver for one enumeration member; it keeps no state beyond the action list filled in
''' InitializeMetadata.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlColumnLabelsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is added, so every access this resolver handles must pass that action's
    ''' parameterless check.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlColumnLabels"
        End Get
    End Property

    ''' <summary>
    ''' Declares integer output, matching the IntegerType.Result built in Execute; the two must
    ''' change together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Must equal XlFormulaLabelResolver's ResultTypeIds, so this constant is reached from the
    ''' typed value that resolver produces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormulaLabelType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    ''' <summary>
    ''' The dotted id is the parent resolver's Id plus the lowercase member name; TypeId returns it,
    ''' so the shared and instance identifiers never differ.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformulalabel.xlcolumnlabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every enumeration constant in this file uses this image key, while the parent resolver has
    ''' its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    ''' <summary>
    ''' Each resolver nests its own action_noparam, so these are distinct types even though they
    ''' share a name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The last two arguments are the ids the enclosing resolver reports as SubjectTypeIds
            ' and ResultTypeIds, in that order; keep them in step with those properties.
            MyBase.New("noparam", attributes, ExcelXlFormulaLabelType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only parameterless access: an accessor carrying any argument makes this return
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Uses no input at all, since resolver, scope and context are ignored, and the answer is
        ''' always the integer 2.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim value As Result = IntegerType.Result(2)
            accessor.result = value
            ' The same Result is both stored on the accessor and returned, so the caller sees one
            ' object either way; resolved is set only after result is in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' Entry resolver for the enumeration, reached from the Excel object rather than from another
''' enumeration value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlFormulaLabelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only resolver in this file registered with NoAttributes; both constant resolvers use
        ' GetProperty.
        Dim action As New action_noparam(ResolverActionAttributes.NoAttributes)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "XlFormulaLabel"
        End Get
    End Property

    ''' <summary>
    ''' This id is the subject type id of both constant resolvers, so changing it cuts the link to
    ''' xlColumnLabels and xlMixedLabels.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFormulaLabelType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    ''' <summary>
    ''' Serves as the prefix of both constant resolvers' ids.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformulalabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlformulalabel"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFormulaLabelType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' A fresh Result that carries only a TypeId and no value; it works as a typed marker
            ' whose TypeId the constant resolvers expect as their subject.
            Dim value As Result = New Result()
            value.TypeId = ExcelXlFormulaLabelType.Id
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' Second member of the same enumeration, shaped like xlColumnLabelsResolver apart from its name,
''' id and value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlMixedLabelsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlMixedLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormulaLabelType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformulalabel.xlmixedlabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormulaLabelType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Fixed value 3 for this member, distinct from the 2 that xlColumnLabelsResolver
            ' returns.
            Dim value As Result = IntegerType.Result(3)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class
