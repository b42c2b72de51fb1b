' Features an administrator has restricted (table restrictedfeatures); an unknown feature is not
' restricted.
Namespace Passwordstate

    Public Module RestrictedFeatures

        Public Function QueryRestrictedFeature(ByVal featureName As String) As Boolean
            Return QueryTable("SELECT 1 FROM restrictedfeatures WHERE featurename = @p0 AND restricted", featureName).Rows.Count > 0
        End Function

    End Module

End Namespace
