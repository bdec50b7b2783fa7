''' <summary>
''' Composition du produit : la liste WPF CompositionView1 (CompoList) dans un ElementHost. Le
''' formulaire est rempli et incrusté dans PanelRubrique par RadVidalPrescrip (rubrique
''' "Composition").
''' </summary>
Public Class FrmComposition

End Class
