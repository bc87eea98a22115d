' Exposes the Encoding property of Excel default web options and web options objects, typed with
' OfficeMsoEncodingType. That type comes from the office namespace, which is why the second import
' is needed. Two actions are registered, one per subject type. Each checks the type id of the
' preceding step's result, then reads or writes Encoding through late binding on that object. The
' two actions share identical get/set logic and differ only in the subject type they accept.
Imports cyrevan.script.common
Imports cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EncodingResolver
    Inherits AbstractExcelResolver
	
	''' <summary>
	''' Adds one action per subject type; SubjectTypeIds lists the same two ids, so the actions and
	''' that list must be kept in step.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_defaultweboptions_encoding As New action_defaultweboptions_encoding(0)
        _actions.Add(action_defaultweboptions_encoding)
        Dim action_weboptions_encoding As New action_weboptions_encoding(0)
        _actions.Add(action_weboptions_encoding)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Encoding"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Two subject type ids joined by a comma, in the same order as the actions registered
			' in InitializeMetadata.
			Return ExcelDefaultWebOptionsType.Id + "," +  ExcelWebOptionsType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoEncodingType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.encoding"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "encoding"
		End Get
	End Property
    
    ''' <summary>
    ''' Applies only when the preceding result carries the default web options type id.
    ''' </summary>
    Public Class action_defaultweboptions_encoding
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, OfficeMsoEncodingType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The value is taken as AnyVal and passed through ScriptUtils.UndoubleQuotes; the
                ' late-bound assignment converts it to the property's type at run time or fails
                ' there.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.Encoding = valueStr
                ' On a set the subject is returned, not the encoding, so a chain continues on the
                ' same options object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.Encoding
                ' Reads are wrapped as OfficeMsoEncodingType results, matching ResultTypeIds.
                accessor.result = OfficeMsoEncodingType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Identical to the default web options action, except that CanHandle matches
    ''' ExcelWebOptionsType.Id.
    ''' </summary>
    Public Class action_weboptions_encoding
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, OfficeMsoEncodingType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelWebOptionsType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                ' Same late-bound assignment as above; if the object has no Encoding member, the
                ' failure appears only as a run-time error.
                o.Encoding = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.Encoding
                accessor.result = OfficeMsoEncodingType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
