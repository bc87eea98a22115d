' Lets a script call the Patterned method on an Excel fill format with one pattern argument; the
' call produces no value. InitializeMetadata builds the single action and attaches a parameter
' descriptor named "Pattern" of MsoPatternType. At run time CanHandle requires a fill-format
' previous result. Execute then parses the first accessor parameter and passes it to Patterned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PatternedResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Patterned"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType is reported because Execute returns EmptyType.Result() rather than
            ' anything taken from the fill format.
            Return EmptyType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.patterned"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "patterned"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_fillformat_patterned(ResolverActionAttributes.None)

        ' Describes the single argument the action takes; Execute reads that argument from
        ' accessor.param1.
        Dim param = New ElementResolverParameter("Pattern", OfficeMsoPatternTypeType.Id, False)
        action.Add(param)

        _actions.Add(action)
    End Sub

    Public Class action_fillformat_patterned
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' param1 is converted by ScriptUtils.ParseAccessorParam and handed to Patterned
            ' unchanged; nothing in this method checks it.
            Dim param = ScriptUtils.ParseAccessorParam(accessor.param1)
            obj.Patterned(param)

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
