' Exposes Excel enumeration names and their integer members to the script engine as resolvers,
' each class exported through MEF as an IElementResolver. Two kinds appear. Type resolvers take
' ExcelType as subject, and their zero-argument action yields an empty Result tagged with an
' enumeration type id. Constant resolvers take that enumeration type as subject, and their action
' yields a fixed integer. The ids line up so that the result type of a type resolver is the
' subject type of its constants; for example, xlChart resolves on the value XlSheetType produces
' and gives -4109. Each resolver fills its action list in InitializeMetadata, and the nested
' action's CanHandle must accept the call before Execute stores the result on the accessor and
' marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "XlSearchOrder"
''' <summary>
''' The Export attribute lets MEF composition discover this type resolver as an IElementResolver, so
''' nothing else in this file has to register it by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
 Public Class XlSearchOrderResolver
     Inherits AbstractExcelResolver

     ''' <summary>
     ''' Registers the single action with Nothing as attributes, which is how every type resolver
     ''' here differs from the constant resolvers, which pass ResolverActionAttributes.Constant.
     ''' </summary>
     Protected Overrides Sub InitializeMetadata()
         Dim action_noparam As New action_noparam(Nothing)
         _actions.Add(action_noparam)
     End Sub

     ''' <summary>
     ''' Name is the identifier scripts match, spelled with a capital X for the type resolvers and a
     ''' lowercase x for the constants.
     ''' </summary>
     Public Overrides ReadOnly Property Name As String
         Get
             Return "XlSearchOrder"
         End Get
     End Property

     ''' <summary>
     ''' The result is typed as the search-order enumeration rather than a plain value, so a later
     ''' lookup can take this result as its subject.
     ''' </summary>
     Public Overrides ReadOnly Property ResultTypeIds As String
         Get
             Return ExcelXlSearchOrderType.Id
         End Get
     End Property

     ''' <summary>
     ''' Subject is ExcelType, so this resolver applies to the Excel element itself and not to
     ''' another enumeration.
     ''' </summary>
     Public Overrides ReadOnly Property SubjectTypeIds() As String
         Get
             Return ExcelType.Id
         End Get
     End Property

     ''' <summary>
     ''' Shared, so other code can read the id without an instance; constant ids in this file extend
     ''' a parent id with a dot, as excel.xlsearchwithin.xlwithinsheet does.
     ''' </summary>
     Public Shared ReadOnly Property Id() As String
         Get
             Return "excel.xlsearchorder"
         End Get
     End Property

     ''' <summary>
     ''' Returns the shared Id so the instance and static views of the id can never disagree.
     ''' </summary>
     Public Overrides ReadOnly Property TypeId As String
         Get
             Return Id
         End Get
     End Property

     Public Overrides ReadOnly Property ImageKeys() As String
         Get
             Return "xlsearchorder"
         End Get
     End Property

     ''' <summary>
     ''' Nested action that does the actual work; the outer class only describes metadata and holds
     ''' this action in _actions.
     ''' </summary>
     Public Class action_noparam
         Inherits ElementResolverAction

         Public Sub New(attributes As ResolverActionAttributes)
             ' Arguments run name, attributes, subject type, result type; the last two must match
             ' the outer SubjectTypeIds and ResultTypeIds, or the action would advertise types the
             ' resolver does not.
             MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSearchOrderType.Id)
         End Sub

         ''' <summary>
         ''' Accepts only a bare reference; XlSearchOrder written with any argument makes Has0Params
         ''' false, and the action returns False.
         ''' </summary>
         Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

             If accessor.Has0Params Then
                 Return True
             End If
             Return False
         End Function

         ''' <summary>
         ''' The Result carries only a TypeId and no value, so it acts as a typed handle whose type
         ''' steers which resolvers can act on it next.
         ''' </summary>
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
             Dim result As New Result With {.TypeId = ExcelXlSearchOrderType.Id}
             ' Both the result and the resolved flag are written to the accessor, and the same
             ' object is returned, so a caller can read it from either place.
             accessor.result = result
             accessor.resolved = True
             Return accessor.result
         End Function
     End Class
End Class
#End Region

#Region "XlSearchWithin"
''' <summary>
''' Type resolver for the search-within enumeration; its result type is the subject of xlWithinSheet
''' and xlWithinWorkbook further down.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSearchWithinResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Attributes are Nothing here, matching the other type resolvers rather than the constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(Nothing)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlSearchWithin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Produces ExcelXlSearchWithinType.Id, the same id that xlWithinSheetResolver and
            ' xlWithinWorkbookResolver return from SubjectTypeIds.
            Return ExcelXlSearchWithinType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id; both child constant ids start with this string followed by a dot.
            Return "excel.xlsearchwithin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsearchwithin"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlSearchWithinType, in the same order as the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSearchWithinType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter rule as every action in this file; any argument list is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns an untyped-value Result tagged with the search-within type, which is what
            ' the constant resolvers below expect as their subject.
            Dim result As New Result With {.TypeId = ExcelXlSearchWithinType.Id}
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "XlWithinSheet"
''' <summary>
''' Constant resolver: it hangs off the search-within enumeration and always evaluates to a fixed
''' integer.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlWithinSheetResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        ' Marks the action with ResolverActionAttributes.Constant, which is how the constants here
        ' are set apart from the type resolvers.
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlWithinSheet"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        ' Unlike the type resolvers, the result is a plain integer type, so no further enumeration
        ' lookup follows from it.
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Subject is the enumeration type produced by XlSearchWithinResolver, not ExcelType, so
        ' this name only resolves on that result.
        Return ExcelXlSearchWithinType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Nested under excel.xlsearchwithin, mirroring the subject type relationship in the id
        ' text.
        Return "excel.xlsearchwithin.xlwithinsheet"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        ' Every constant resolver here uses the shared image key constant instead of its own name.
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' IntegerType.id and IntegerType.Id name the same member because Visual Basic
            ' identifiers ignore case.
            MyBase.New("noparam", attributes, ExcelXlSearchWithinType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result(1) builds the integer result, so resolving xlWithinSheet with no
            ' arguments leaves accessor.result holding 1 and accessor.resolved True.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlWithinWorkbook"
''' <summary>
''' Second search-within constant; it differs from xlWithinSheet only in name, id and the number
''' returned.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlWithinWorkbookResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute again, so this action is flagged the same way as its sibling.
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlWithinWorkbook"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Shares its subject with xlWithinSheet, so both names are looked up on the same
        ' search-within result.
        Return ExcelXlSearchWithinType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id under excel.xlsearchwithin, alongside excel.xlsearchwithin.xlwithinsheet.
        Return "excel.xlsearchwithin.xlwithinworkbook"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSearchWithinType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Declines any call that passes parameters, as the sibling constant does.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 2. xlSheetVeryHidden and xlSizeIsWidth also yield 2, so the integer alone
            ' does not tell the constants apart; their subject types do.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlChart"
''' <summary>
''' Sheet-type constant; its subject is the enumeration returned by XlSheetTypeResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlChartResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        ' Name begins with lowercase x, unlike XlSheetType, the type resolver this constant hangs
        ' off.
        Return "xlChart"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Subject ExcelXlSheetTypeType.Id ties this and the other sheet-type constants to the
        ' result of XlSheetTypeResolver.
        Return ExcelXlSheetTypeType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id nested under excel.xlsheettype.
        Return "excel.xlsheettype.xlchart"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the sheet-type enumeration and result is integer, matching the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlSheetTypeType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Negative values pass through IntegerType.Result unchanged; xlChart resolves to
            ' -4109.
            Dim result As Result = IntegerType.Result(-4109)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlDialogSheet"
''' <summary>
''' Another sheet-type constant, built the same way as xlChart.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlDialogSheetResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlDialogSheet"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Same subject as xlChart, so both names resolve on one sheet-type result.
        Return ExcelXlSheetTypeType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Child id under excel.xlsheettype.
        Return "excel.xlsheettype.xldialogsheet"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSheetTypeType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Only a parameterless reference is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to -4116, a different negative value from xlChart's -4109.
            Dim result As Result = IntegerType.Result(-4116)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlExcel4IntlMacroSheet"
''' <summary>
''' Sheet-type constant with a small positive value, unlike the negative ones above.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlExcel4IntlMacroSheetResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlExcel4IntlMacroSheet"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        ' Same IntegerType member as elsewhere despite the lowercase id.
        Return IntegerType.id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        Return ExcelXlSheetTypeType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id string is the lowercased name appended to excel.xlsheettype.
        Return "excel.xlsheettype.xlexcel4intlmacrosheet"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSheetTypeType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Zero-parameter check, the same as every other action in this file.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 4.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "XlExcel4MacroSheet"
''' <summary>
''' Sheet-type constant that sits next to xlExcel4IntlMacroSheet.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlExcel4MacroSheetResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlExcel4MacroSheet"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Subject is the sheet-type enumeration, as with the other sheet-type constants.
        Return ExcelXlSheetTypeType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        Return "excel.xlsheettype.xlexcel4macrosheet"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Argument order is the same as every other action: name, attributes, subject, result.
            MyBase.New("noparam", attributes, ExcelXlSheetTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 3, one less than xlExcel4IntlMacroSheet's 4; nothing in this file relies
            ' on that ordering.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSheetType"
''' <summary>
''' Type resolver for the sheet-type enumeration; it takes the Excel element and yields the typed
''' handle that xlChart, xlDialogSheet, xlWorksheet and the two macro-sheet constants resolve on.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSheetTypeResolver
     Inherits AbstractExcelResolver

     ''' <summary>
     ''' Nothing as attributes, as with the other type resolvers.
     ''' </summary>
     Protected Overrides Sub InitializeMetadata()
         Dim action_noparam As New action_noparam(Nothing)
         _actions.Add(action_noparam)
     End Sub

     Public Overrides ReadOnly Property Name As String
         Get
             Return "XlSheetType"
         End Get
     End Property

     Public Overrides ReadOnly Property ResultTypeIds As String
         Get
             ' Result id ExcelXlSheetTypeType.Id is the subject id of the sheet-type constants in
             ' this file.
             Return ExcelXlSheetTypeType.Id
         End Get
     End Property

     Public Overrides ReadOnly Property SubjectTypeIds() As String
         Get
             Return ExcelType.Id
         End Get
     End Property

     Public Shared ReadOnly Property Id() As String
         Get
             ' Parent id for the excel.xlsheettype children.
             Return "excel.xlsheettype"
         End Get
     End Property

     Public Overrides ReadOnly Property TypeId As String
         Get
             Return Id
         End Get
     End Property

     Public Overrides ReadOnly Property ImageKeys() As String
         Get
             ' Unlike the constants, it uses its own lowercased name as image key.
             Return "xlsheettype"
         End Get
     End Property

     Public Class action_noparam
         Inherits ElementResolverAction

         Public Sub New(attributes As ResolverActionAttributes)
             MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSheetTypeType.Id)
         End Sub

         ''' <summary>
         ''' With a parameter the call is declined, so XlSheetType works only as a bare name.
         ''' </summary>
         Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

             If accessor.Has0Params Then
                 Return True
             End If
             Return False
         End Function

         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
             ' Empty Result tagged with the sheet-type id; no integer is produced until a constant
             ' is resolved on it.
             Dim result As New Result With {.TypeId = ExcelXlSheetTypeType.Id}
             accessor.result = result
             accessor.resolved = True
             Return accessor.result
         End Function
     End Class
End Class
#End Region

#Region "XlWorksheet"
''' <summary>
''' Sheet-type constant, with the same structure as the others.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlWorksheetResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlWorksheet"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Resolves on the sheet-type result from XlSheetTypeResolver.
        Return ExcelXlSheetTypeType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        Return "excel.xlsheettype.xlworksheet"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject sheet-type and result integer, in that order.
            MyBase.New("noparam", attributes, ExcelXlSheetTypeType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to -4167.
            Dim result As Result = IntegerType.Result(-4167)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSheetHidden"
''' <summary>
''' Sheet-visibility constant; its subject is the result of XlSheetVisibilityResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlSheetHiddenResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlSheetHidden"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Subject ExcelXlSheetVisibilityType.Id, which the visibility type resolver produces.
        Return ExcelXlSheetVisibilityType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Child id under excel.xlsheetvisibility.
        Return "excel.xlsheetvisibility.xlsheethidden"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSheetVisibilityType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Handles only the parameterless form.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 0. Zero is still a real result: resolved is set to True, so a zero value
            ' does not mean the lookup failed.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSheetVeryHidden"
''' <summary>
''' Second visibility constant, built like xlSheetHidden.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlSheetVeryHiddenResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlSheetVeryHidden"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Same subject as xlSheetHidden and xlSheetVisible.
        Return ExcelXlSheetVisibilityType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        Return "excel.xlsheetvisibility.xlsheetveryhidden"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the visibility enumeration and result is integer.
            MyBase.New("noparam", attributes, ExcelXlSheetVisibilityType.Id, IntegerType.id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 2, the same number as xlWithinWorkbook and xlSizeIsWidth but under a
            ' different subject type.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSheetVisibility"
''' <summary>
''' Type resolver for sheet visibility; it yields the typed handle for xlSheetHidden,
''' xlSheetVeryHidden and xlSheetVisible.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlSheetVisibilityResolver
     Inherits AbstractExcelResolver

     ''' <summary>
     ''' Type resolver, so attributes are Nothing rather than Constant.
     ''' </summary>
     Protected Overrides Sub InitializeMetadata()
         Dim action_noparam As New action_noparam(Nothing)
         _actions.Add(action_noparam)
     End Sub

     Public Overrides ReadOnly Property Name As String
         Get
             Return "XlSheetVisibility"
         End Get
     End Property

     Public Overrides ReadOnly Property ResultTypeIds As String
         Get
             ' The visibility enumeration type is the result here and the subject of the three
             ' visibility constants.
             Return ExcelXlSheetVisibilityType.Id
         End Get
     End Property

     Public Overrides ReadOnly Property SubjectTypeIds() As String
         Get
             Return ExcelType.Id
         End Get
     End Property

     Public Shared ReadOnly Property Id() As String
         Get
             ' Parent of the excel.xlsheetvisibility child ids.
             Return "excel.xlsheetvisibility"
         End Get
     End Property

     Public Overrides ReadOnly Property TypeId As String
         Get
             Return Id
         End Get
     End Property

     Public Overrides ReadOnly Property ImageKeys() As String
         Get
             Return "xlsheetvisibility"
         End Get
     End Property

     Public Class action_noparam
         Inherits ElementResolverAction

         Public Sub New(attributes As ResolverActionAttributes)
             ' Subject ExcelType and result the visibility type, matching the outer properties.
             MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSheetVisibilityType.Id)
         End Sub

         ''' <summary>
         ''' Zero-parameter rule as elsewhere.
         ''' </summary>
         Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

             If accessor.Has0Params Then
                 Return True
             End If
             Return False
         End Function

         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
             ' Only TypeId is set on the Result; the visibility constants supply the actual
             ' numbers.
             Dim result As New Result With {.TypeId = ExcelXlSheetVisibilityType.Id}
             accessor.result = result
             accessor.resolved = True
             Return accessor.result
         End Function
     End Class
End Class
#End Region

#Region "XlSheetVisible"
''' <summary>
''' Third visibility constant.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlSheetVisibleResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlSheetVisible"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Resolves on the visibility result, like its two siblings.
        Return ExcelXlSheetVisibilityType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id under excel.xlsheetvisibility.
        Return "excel.xlsheetvisibility.xlsheetvisible"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSheetVisibilityType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Declines any call with arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to -1, the only negative among the visibility constants here.
            Dim result As Result = IntegerType.Result(-1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSizeIsArea"
''' <summary>
''' Constant whose subject is ExcelXlSizeRepresentsType.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlSizeIsAreaResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant like the other integer-valued resolvers.
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlSizeIsArea"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Subject ExcelXlSizeRepresentsType.Id, so this name resolves only on a value tagged with
        ' that type.
        Return ExcelXlSizeRepresentsType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id nested under excel.xlsizerepresents.
        Return "excel.xlsizerepresents.xlsizeisarea"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the size-represents type and result is integer.
            MyBase.New("noparam", attributes, ExcelXlSizeRepresentsType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Only a parameterless reference is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 1, the same number as xlWithinSheet; the subject type keeps them apart.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region

#Region "XlSizeIsWidth"
''' <summary>
''' Second size-represents constant, built like xlSizeIsArea.
''' </summary>
<Export(GetType(IElementResolver))> _
public class xlSizeIsWidthResolver
     Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam as New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String 
    Get
        Return "xlSizeIsWidth"
    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 
    Get
        Return IntegerType.Id
    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String 
    Get
        ' Shares its subject with xlSizeIsArea.
        Return ExcelXlSizeRepresentsType.Id
    End Get
    End Property

    Public Shared ReadOnly Property Id() As String 
    Get
        ' Id under excel.xlsizerepresents next to excel.xlsizerepresents.xlsizeisarea.
        Return "excel.xlsizerepresents.xlsizeiswidth"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String 
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String 
    Get
        Return "constant"
    End Get
    End Property 

     Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSizeRepresentsType.Id, IntegerType.id)
        End Sub

        ''' <summary>
        ''' Zero-parameter check as in every action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        
         Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 2; the result and resolved flag are written to the accessor exactly as
            ' in the other constants.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
         End Function
    End Class
End Class
#End Region
