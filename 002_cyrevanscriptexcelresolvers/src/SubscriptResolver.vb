' Exposes a Subscript member on Excel fonts that scripts can both read and assign. Its single
' action applies only when the previous step produced a font. It then either assigns the property
' from the script value and forwards the font, or reads the property and returns it as a generic
' object result.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class SubscriptResolver : Inherits AbstractExcelResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    Protected Overrides Sub InitializeMetadata() 
        
        ' action font
        Dim action_font As New action_font_subscript(ResolverActionAttributes.None)
        _actions.Add(action_font)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Subscript"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.subscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "subscript"
        End Get
    End Property

#Region "Actions"

    Public Class action_font_subscript : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The member name "font" and the two type ids passed to the base constructor are the
            ' action's declared subject and result types.
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Dispatch test: returns true only when the preceding result's type id equals the font
        ''' type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFontType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' A read wraps the subscript value in ObjectType rather than a dedicated type, consistent
        ''' with ResultTypeIds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'set
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim font = accessor.prev.result.Obj
                font.Subscript = s

                '' forward the result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get
                Dim font = accessor.prev.result.Obj
                Dim subscript = font.Subscript

                accessor.result = ObjectType.Result(subscript)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
