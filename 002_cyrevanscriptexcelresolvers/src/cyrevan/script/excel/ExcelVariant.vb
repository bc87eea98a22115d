Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel


End Namespace
