' Declares a contract whose implementers each supply one parameterless SCIMConnect routine.
Namespace ValnoTiaion
	Public Interface SCIMConnectACIM
		Sub SCIMConnect()
	End Interface
End Namespace
