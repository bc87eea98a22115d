Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Shadow-type constant msoShadow10. Each shadow type in this file is a separate exported class, so
''' adding one means adding a class, not a table row.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow10Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' Fills the inherited _actions collection with this resolver's one action. The subject and
	''' result ids are not passed from here; they are fixed inside action_noparam's constructor, so
	''' only the attribute is chosen at this point.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The unqualified action_noparam binds to the type nested in msoShadow10Resolver. Each
		' resolver in this file declares its own nested class of that name, so each
		' InitializeMetadata creates a different type.
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        ' This Add is the only step in the class that ties the action to the resolver; an action
        ' constructed but not added here is not referenced again.
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			' Name and Id are independent literals. Renaming the constant means editing this
			' string and the one in Id together, since neither is computed from the other.
			Return "msoShadow10"
		End Get
	End Property
	
	''' <summary>
	''' Returns one id string, IntegerType.Id, despite the plural property name. It has to agree
	''' with the result id that action_noparam hands to its base constructor.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' Shadow-type constants hang under OfficeMsoShadowTypeType, not the shadow-style type,
			' so numbers here may repeat style numbers without clashing.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' The id is "office.msoshadowtype." plus the lower-cased Name.
			Return "office.msoshadowtype.msoshadow10"
		End Get
	End Property
	
	''' <summary>
	''' Forwards to the shared Id, so the same string can be read without an instance, as
	''' msoShadow10Resolver.Id, and through any instance via this override.
	''' </summary>
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' The key "constant" is the same literal in all thirteen resolvers of this file, so they all
	''' report the same image key.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' Handles a use of the name with no parameters. The class declares no fields, so an instance
	''' carries no state from one call to the next.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes argument comes from the caller, which in this class is InitializeMetadata
        ''' passing ResolverActionAttributes.Static. The action name "noparam" is fixed here.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must equal the enclosing class's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The resolver, scope and context arguments are not read. Acceptance depends only on
        ''' accessor.Has0Params, so a use with no parameters is accepted and one with any parameter
        ''' is refused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Writes the value into the accessor and also returns it, so the caller can take the value
        ''' either from the return value or from the accessor afterwards.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The value equals the numeric suffix of the name: msoShadow10 resolves to 10.
            Dim res = IntegerType.Result(10)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            ' The object returned is read back from accessor.result rather than taken from res
            ' directly.
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class

''' <summary>
''' Shadow-type constant msoShadow11, exported to MEF as a separate class.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow11Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' This is the only action registered, so no call shape other than the bare name resolves
	''' through this class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' Creates only this class's nested action_noparam, the one whose Execute yields 11, not
		' the same-named action of any other resolver.
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' The literal "msoShadow11" and the Id literal ending "msoshadow11" differ only in case and
	''' prefix. Keeping them in step is a manual task.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow11"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Shared and read-only, so the id is fixed per class and can be read as msoShadow11Resolver.Id
	''' before any instance exists.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow11"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' Each resolver's action_noparam is a separate type even though the names match, so changing
	''' the value in this one leaves every other constant unchanged.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' Passes OfficeMsoShadowTypeType.Id as the subject and IntegerType.Id as the result, the
        ''' same pair that SubjectTypeIds and ResultTypeIds of msoShadow11Resolver return.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' If arguments are present, this returns False and the resolver contributes nothing.
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Does no lookup or computation: the value 11 is a literal, and resolver, scope and
        ''' context go unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 11 gives 11.
            Dim res = IntegerType.Result(11)
            ' Set Accessor.Result
            accessor.result = res
            ' This marks the accessor resolved once its result holds the integer. The returned
            ' object is that same stored result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow12.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow12Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' Registration for msoShadow12 happens in its own override. The constants share no table, so
	''' each class registers independently of the others.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow12"
		End Get
	End Property
	
	''' <summary>
	''' Both this property and the action's base constructor name IntegerType.Id as the result.
	''' Changing one without the other would leave the resolver and its action describing different
	''' result types.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' It shares this subject with the other msoShadow constants, so they all appear
			' together under the shadow-type type.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' Each id differs from its neighbours only by the trailing number, which keeps it
			' unique per constant.
			Return "office.msoshadowtype.msoshadow12"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' Holds the value 12 in its Execute. The outer class supplies only metadata and the
	''' registration of this action.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Assigns nothing to the accessor. The writes to result and resolved happen only in
        ''' Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Runs three steps in fixed order: build the result, store it and set resolved, then
        ''' return the stored value. A second call on the same accessor stores 12 again.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 12 gives 12.
            Dim res = IntegerType.Result(12)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow13.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow13Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' "msoShadow13" differs from "msoShadow1" only by its trailing digit. They are separate
	''' classes, and their ids, ending in 13 and 1, differ as well.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow13"
		End Get
	End Property
	
	''' <summary>
	''' Every constant in this file returns an integer result, unlike the type resolver, which
	''' returns a type id.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow13"
		End Get
	End Property
	
	''' <summary>
	''' Returns the same string as the shared Id, so callers holding an instance and callers using
	''' the type name see one id for msoShadow13.
	''' </summary>
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' The nested action, not the outer resolver, produces the value 13. Changing the constant's
	''' value means editing this class, not the outer metadata.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id here is IntegerType.Id, to agree with ResultTypeIds of the outer
            ' class.
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Uses the accessor's parameter count as the whole test. The other three arguments exist
        ''' only because the signature overrides the base method.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' The integer 13 is passed to IntegerType.Result as a literal, so the result depends
        ''' neither on the parameters nor on any state of the resolver.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 13 gives 13.
            Dim res = IntegerType.Result(13)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow14.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow14Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' Registers the Static parameterless action for msoShadow14. Building the action needs nothing
	''' from the resolver instance itself.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' Changing this name without changing Id leaves the resolver with a name whose lower-cased
	''' form no longer matches the tail of its id.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow14"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' The subject is the shadow type, not the shadow style. Moving it would change where
			' scripts find the name.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' The lower-cased Name follows the "office.msoshadowtype." prefix.
			Return "office.msoshadowtype.msoshadow14"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	''' <summary>
	''' Returns the same "constant" key as its neighbours, so changing it here sets msoShadow14
	''' apart from the other twelve.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' A use of msoShadow14 with one or more parameters makes this return False. No other
        ''' action is registered in this class to take such a use.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Marks the accessor resolved and returns the stored result, an integer result built from
        ''' 14.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 14 gives 14.
            Dim res = IntegerType.Result(14)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow15.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow15Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' It is registered Static, like every constant here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The Static attribute is passed through to the action's base constructor. The subject and
		' result ids do not vary with it.
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow15"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	''' <summary>
	''' Names OfficeMsoShadowTypeType.Id as the subject. The action's constructor passes the same
	''' id, so resolver and action place msoShadow15 under the same type.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow15"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' Takes only the attributes from outside; the name, subject and result are literals or
        ''' shared ids inside this constructor.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' Only a bare name is accepted.
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Uses no data from its arguments other than the accessor it writes to. The value 15 is
        ''' fixed in the call to IntegerType.Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 15 gives 15.
            Dim res = IntegerType.Result(15)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            ' The return value is whatever accessor.result now holds, that is, the object stored
            ' two lines earlier.
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow16.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow16Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' Keeps the mixed-case spelling "msoShadow16". Only Id uses the lower-cased form after its
	''' prefix.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow16"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' The prefix "office.msoshadowtype." is written out in each resolver's Id rather than shared,
	''' so a change to the prefix must be made in all thirteen classes.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow16"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' This shared key groups every constant under one image, apart from the type entry's
			' "msoshadowstyle" key.
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' Returns Has0Params unchanged, so for msoShadow16 the answer is True exactly when
            ' that property is True.
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Reduces to storing and returning an integer result of 16. Scope and context are ignored.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 16 gives 16.
            Dim res = IntegerType.Result(16)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow17.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow17Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow17"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' This string must stay equal to the lower-cased Name after the prefix.
			Return "office.msoshadowtype.msoshadow17"
		End Get
	End Property
	
	''' <summary>
	''' Returns the shared Id, so the type and its instances report the same
	''' "office.msoshadowtype.msoshadow17" string.
	''' </summary>
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' Nothing is matched when arguments are given.
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' A caller that runs Execute without first checking CanHandle still gets 17, because
        ''' Execute does not test Has0Params itself.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 17 gives 17.
            Dim res = IntegerType.Result(17)
            ' Set Accessor.Result
            accessor.result = res
            ' Set after the result is written. Both writes target the same accessor that is passed
            ' in, and no other object is changed.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow18.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow18Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' The name "msoShadow18" and the value 18 in Execute are separate literals. Changing the name
	''' does not change the resolved number.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow18"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' It has the same subject as the other msoShadow constants.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow18"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' Holds no fields. A single registered instance can serve repeated uses of msoShadow18 because
	''' each call writes only to the accessor it receives.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only the parameter count is checked; scope and context play no part in whether
        ''' msoShadow18 matches.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Passes the literal 18 straight to IntegerType.Result, with no conversion or range check,
        ''' so changing the literal changes the resolved value directly.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 18 gives 18.
            Dim res = IntegerType.Result(18)
            ' Set Accessor.Result
            accessor.result = res
            ' The resolved flag is set only after the result is assigned, so a resolved accessor
            ' already holds its value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow19.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow19Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow19"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' It hangs under the shadow-type type, like its neighbours.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Ends in "msoshadow19", the last value of the run 10 to 19 in this file. The values 1, 2 and
	''' 20 have their own classes.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow19"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must match the outer class.
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        ''' <summary>
        ''' Stores and returns an integer result of 19. Resolver, scope and context are accepted
        ''' only because the signature overrides the base method.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 19 gives 19.
            Dim res = IntegerType.Result(19)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow1. It follows msoShadow19 in the file, but MEF finds it through
''' its own export, not by position.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow1Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' Same registration as the two-digit constants: one Static action created from this class's
	''' own nested action_noparam.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' A single-digit name. The id below carries the same "1" suffix, lower-cased along with the
	''' rest of the name.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow1"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			' The id ends in the single digit 1, distinct from the ids ending in 10 to 19.
			Return "office.msoshadowtype.msoshadow1"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Does not consider how the name was reached; the answer is Has0Params alone.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' It resolves to 1, the same number as msoShadowStyleInnerShadow, but under a
            ' different subject.
            Dim res = IntegerType.Result(1)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow20.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow20Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	''' <summary>
	''' Creates and adds the msoShadow20 action, which like the others is marked
	''' ResolverActionAttributes.Static when built.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' Written "msoShadow20". Id repeats it in lower case, so the two literals must change
	''' together.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow20"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow20"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	''' <summary>
	''' A separate type from the action_noparam of msoShadow2, whose name differs by one digit. Each
	''' outer class instantiates only its own.
	''' </summary>
	Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            ' Only a bare name is accepted.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' The suffix 20 gives 20, the highest value in this file.
            Dim res = IntegerType.Result(20)
            ' Set Accessor.Result
            accessor.result = res
            ' The resolved flag is set on the same accessor that receives the result, and no other
            ' object is touched.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
''' <summary>
''' Shadow-type constant msoShadow2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoShadow2Resolver
	Inherits AbstractOfficeResolver
	
	#Region "Initialize"
	
	Protected Overrides Sub InitializeMetadata()
		Dim _noparam_ = New action_noparam( _
            ResolverActionAttributes.Static _
        )
        Me._actions.Add(_noparam_)
	End Sub
	
	#End Region
	
	''' <summary>
	''' This name and the Id "office.msoshadowtype.msoshadow2" set this class apart from
	''' msoShadow20Resolver, whose strings add a trailing 0.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoShadow2"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			' It sits under the shadow-type subject with the other msoShadow constants.
			Return OfficeMsoShadowTypeType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msoshadowtype.msoshadow2"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
	
	#Region "Actions"
	
	Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' Gives the same subject and result ids as each other action in the file. Among the
        ''' thirteen actions, only the literal in Execute sets them apart.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", _
                attributes, _
                OfficeMsoShadowTypeType.Id, _
                IntegerType.Id)
        End Sub
        ''' <summary>
        ''' As with the other constants, any parameters make this return False, so msoShadow2 used
        ''' with arguments is not resolved by this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) _
                                            As Boolean
				
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) _
                                          As Object

            ' It resolves to 2, the same number as msoShadowStyleOuterShadow, but under a
            ' different subject.
            Dim res = IntegerType.Result(2)
            ' Set Accessor.Result
            accessor.result = res
            accessor.resolved = True
            ' Returns the accessor's stored result, which this method has just set to an integer
            ' result of 2.
            Return accessor.result
        End Function
    End Class
	
	#End Region
	
End Class
