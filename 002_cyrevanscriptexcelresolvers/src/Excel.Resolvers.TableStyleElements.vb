' Navigates from a table style to its collection of table style elements. Like TableStyles, it
' derives from AbstractExcelCollectionResolver rather than AbstractExcelResolver. The single
' action checks that the previous result is a table style, then reads TableStyleElements and wraps
' it as ExcelTableStyleElementsType. Later elements in the script chain can then resolve against
' that result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel TableStyleElements resolver, subject type: ExcelTableStyleType, result type: ExcelTableStyleElementsType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableStyleElementsResolver
    Inherits AbstractExcelCollectionResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' One action with no parameters, keyed to the table style subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' TableStyleElements : no parameter:
        _actions.Add(New action_tablestyle_tablestyleelements(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TableStyleElements"
        End Get
    End Property

    ''' <summary>
    ''' TableStyleElements property: subject type is ExcelTableStyleType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTableStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' TableStyleElements property: result type is ExcelTableStyleElementsType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTableStyleElementsType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tablestyleelements"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tablestyleelements"
        End Get
    End Property

    ' TableStyleElements action: tablestyle.tablestyleelements
    Public Class action_tablestyle_tablestyleelements
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, ExcelTableStyleElementsType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact match on the table style type id; any other previous result is declined.
            If (accessor.prev.result.TypeId = ExcelTableStyleType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        ''' <summary>
        ''' Only a read exists: Execute never consults accessor.isSettingValue or any parameter, and
        ''' always sets resolved to True after wrapping the value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev_result_obj = accessor.prev.result.Obj
            Dim result_obj = prev_result_obj.TableStyleElements
            ' The wrapper chosen here matches both ResultTypeIds and the result id passed to the
            ' base constructor.
            accessor.result = ExcelTableStyleElementsType.Result(result_obj)
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute
    End Class

End Class
