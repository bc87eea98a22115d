' Lets scripts read and set the end arrowhead length of an Excel line format. InitializeMetadata
' registers one action, and that action accepts a step only when the previous result is a line
' format. Execute then either assigns the length on the wrapped object or reads it back. A read is
' wrapped as an Office arrowhead length result, while a write returns the line format itself so
' further members can follow in the same chain.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndArrowheadLengthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.lineformat.endarrowheadlength
        Dim action_lineformat_endarrowheadlength = New action_lineformat_endarrowheadlength(ResolverActionAttributes.None)
        ' This single action is the resolver's only entry in _actions.
        _actions.Add(action_lineformat_endarrowheadlength)

    End Sub

    Public Class action_lineformat_endarrowheadlength
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids must stay in step with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadLengthType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A step whose previous result carries any other type id is refused here, even if its
            ' object has the same property.
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal accepts any kind of script value. CStr turns it into text before
                ' UndoubleQuotes processes it, so the value assigned is always a string; for
                ' example, a numeric 2 arrives as the text 2.
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim sval = accessor.prev.result.Obj
                sval.EndArrowheadLength = val
                ' Handing back the line format, not the new length, lets the script keep working
                ' on the same format after assigning.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sval = accessor.prev.result.Obj
                Dim val = sval.EndArrowheadLength
                ' The raw value read from the object is wrapped in the arrowhead length type, so
                ' later steps see that type id.
                accessor.result = OfficeMsoArrowheadLengthType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndArrowheadLength"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can get the key without an instance, and TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endarrowheadlength"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endarrowheadlength"
        End Get
    End Property

End Class
