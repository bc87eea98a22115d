' Exposes a scripted Style member on three kinds of Excel subject: line formats, ranges and shadow
' formats. InitializeMetadata registers one action per subject type. When a member is resolved,
' each action's CanHandle checks the type id of the previous step's result to decide whether it
' applies. Execute then either writes the Style property from the script's assigned value, or
' reads it and wraps it in a typed result. In both cases it stores the outcome on the shared
' accessor and marks it resolved.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StyleResolver : Inherits AbstractExcelResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    ''' <summary>
    ''' Fills the inherited _actions list. The three actions differ only in the subject type they
    ''' accept and the result type they produce, and their order here matches the order of ids in
    ''' SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata() 
        
        ' action lineformat
        Dim action_lineformat As New action_lineformat_style(ResolverActionAttributes.None)
        _actions.Add(action_lineformat)

        ' action range
        Dim action_range As New action_range_style(ResolverActionAttributes.None)
        _actions.Add(action_range)

        ' action shadowformat
        Dim action_shadowformat As New action_shadowformat_style(ResolverActionAttributes.None)
        _actions.Add(action_shadowformat)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Style"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of accepted subject type ids, one per registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id & "," &
                   ExcelRangeType.Id & "," &
                   ExcelShadowFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Pairs by position with SubjectTypeIds: a line format yields an MSO line style, a range
    ''' yields a plain object, and a shadow format yields an MSO shadow style.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoLineStyleType.Id & "," &
                   ObjectType.Id & "," &
                   OfficeMsoShadowStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to this resolver's id without an instance; TypeId returns
    ''' the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.style"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "style"
        End Get
    End Property

#Region "Actions"

    Public Class action_lineformat_style : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoLineStyleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the value it follows is a line format, so a Style member on
        ''' any other subject is left for a sibling action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' The setter forwards the line format itself as the result, so a chained expression keeps
        ''' working on the same object. The getter instead returns the style value, typed as an MSO
        ''' line style.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim lineformat = accessor.prev.result.Obj
                lineformat.Style = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim lineformat = accessor.prev.result.Obj
                Dim style = lineformat.Style

                accessor.result = OfficeMsoLineStyleType.Result(style)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


    Public Class action_range_style : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Follows the same set/get pattern as the line format action, but a read returns the
        ''' range's style as a generic object type rather than a dedicated style type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim range = accessor.prev.result.Obj
                range.Style = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim range = accessor.prev.result.Obj
                Dim style = range.Style

                accessor.result = ObjectType.Result(style)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


    Public Class action_shadowformat_style : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, OfficeMsoShadowStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShadowFormatType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Mirrors the line format action for shadow formats; the getter wraps the value as an MSO
        ''' shadow style.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim shadowformat = accessor.prev.result.Obj
                shadowformat.Style = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim shadowformat = accessor.prev.result.Obj
                Dim style = shadowformat.Style

                accessor.result = OfficeMsoShadowStyleType.Result(style)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
