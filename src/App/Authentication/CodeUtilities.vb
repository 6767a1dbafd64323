Namespace App.Authentication

    ''' <summary>
    ''' Fonctions utilitaires communes aux écrans
    ''' </summary>
    Class CodeUtilities

        ''' <summary>
        ''' Demande confirmation à l'utilisateur : vrai seulement sur Oui
        ''' </summary>
        Public Shared Function ShowConfirmation() As Boolean
            Return MessageBox.Show("Confirmez-vous l'opération ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End Function

    End Class
End Namespace
