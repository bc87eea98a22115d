' Lets scripts read or assign the GermanPostReform flag on an Excel spelling-options object,
' registered as an exportable resolver with one parameterless action. The properties give the
' engine the name, spelling-options subject type and Boolean result type to match against, and
' CanHandle admits only accessors whose previous result carries that subject type. Execute picks
' assignment or read from accessor.isSettingValue and reaches the underlying object by late
' binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GermanPostReformResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered because an assigned value arrives through accessor.value
        ' rather than as a declared argument.
        Dim a As New action_spellingoptions_germanpostreform(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GermanPostReform"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.germanpostreform"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GermanPostReformResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "germanpostreform"
        End Get
    End Property
	
    Public Class action_spellingoptions_germanpostreform
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions",attributes, ExcelSpellingOptionsType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub
		
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,  ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				
            If accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id Then
                Return True
            End If

            Return False
        End Function
		
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For an assignment the Boolean is turned into text with CStr, giving True or False,
            ' and passed through UndoubleQuotes before being written to the late-bound property.
            If accessor.isSettingValue Then
                Dim param1 As String = common.ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
					
                accessor.prev.result.Obj.GermanPostReform = param1
                ' After an assignment the result is the subject itself, not the flag, so any
                ' following element still operates on the spelling-options object.
                accessor.result = accessor.prev.result
					
                accessor.resolved = True
					
            Else
                ' For a read the property is fetched by late binding and wrapped as a Boolean
                ' result.
                Dim result As Object = accessor.prev.result.Obj.GermanPostReform()
                accessor.result = cyrevan.script.common.BooleanType.Result(result)
                accessor.resolved = True
					
            End If

            Return accessor.result
        End Function
    End Class
End Class
