Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenADataFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveTheDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveTheResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RearrangeDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SwitchRowsColsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupingDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomSampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewDataFromTheOriginalDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.MakeATableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CountDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DecriptiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BasicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DotPlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BoxandWhiskersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StemandLeafToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KernelDensityEstimationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CovarianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CovarianceMatrixToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.ScatterplotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.FindZValuesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ParametricToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalityTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfidienceIntervalForMeanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneGroupTTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.TestForTwoPopulationMeansToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TTestIndependentSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PairedTTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.AnalysisOfVarianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneWayANOVAToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoWayANOVAnoRepetitionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoWayANOVArepetitionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ConfidenceIntervalForStandardDeviationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareTestForVarianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FtestForEqualityOfTwoVariancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PearsonCorrelationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LinearRegressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LinearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuadraticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CubicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RationalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SquareRootToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CubeRootToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogarithmicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LogisticSigmoidToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MultipleLinearRegressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LinearToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.AnalysisOfCovarianceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneWayANCOVAToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NonparametricToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneSampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomnessTestForSequenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneSampleSignTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WilcoxonSignedRankTestOneSampleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.TwoSamplesUnpairedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomnessTestForTwoSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WaldWolfowitzRunsTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MannWhitneyUTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.KolmogorovSmirnovTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FlignerPolicelloTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoSamplesPairedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TwoSampleSignTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ThreeOrMoreSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KruskalWallisHTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MedianTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JonckheereTerpstraTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.BlockDesignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FriedmanTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.QuadeTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.SkillingsMackTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DurbinTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.VariabilityTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SiegelTukeyTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LevenesTestForVarianceToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.CorrelationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpearmanRankCorrelationTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KendallCoefficientWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BinomialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneSampleProportionTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.TwoSampleProportionTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareGoodnessofFitTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GTestOfGoodnessOfFitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.McNemarTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.FisherExactTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareIndependenceTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GTestOfIndependenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareHomogeneityTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CochranQTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ContingencyCoefficientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SimpleLogisticRegressionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnalysisOfVarianceMANOVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrincipalComponentAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StandardNormalDistributionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StudentsTDistributionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareDistributionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FDistributionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BinomialProbabilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PoissonTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.RandomNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RandomNumbersFromNormalDistributionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StudyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CentralLimitTheoremToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiSquareDistributionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.BinomialProbabilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PoissonProbabilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.InverseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.WindowsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewDataWindowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewResultWindowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.CascadeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HowToUseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WhichTestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutBravivioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewDataWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewResultWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.DataToolStripMenuItem, Me.DecriptiveToolStripMenuItem, Me.ParametricToolStripMenuItem, Me.NonparametricToolStripMenuItem, Me.BinomialToolStripMenuItem, Me.AnalysisToolStripMenuItem, Me.TablesToolStripMenuItem, Me.StudyToolStripMenuItem, Me.ToolStripMenuItem7, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(835, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenADataFileToolStripMenuItem, Me.SaveTheDataToolStripMenuItem, Me.ToolStripSeparator8, Me.SaveTheResultsToolStripMenuItem, Me.ToolStripSeparator9, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenADataFileToolStripMenuItem
        '
        Me.OpenADataFileToolStripMenuItem.Image = My.Resources.Resources.OPENFOLD
        Me.OpenADataFileToolStripMenuItem.Name = "OpenADataFileToolStripMenuItem"
        Me.OpenADataFileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenADataFileToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.OpenADataFileToolStripMenuItem.Text = "Open a Data File"
        '
        'SaveTheDataToolStripMenuItem
        '
        Me.SaveTheDataToolStripMenuItem.Name = "SaveTheDataToolStripMenuItem"
        Me.SaveTheDataToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveTheDataToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SaveTheDataToolStripMenuItem.Text = "Save the Data"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(200, 6)
        '
        'SaveTheResultsToolStripMenuItem
        '
        Me.SaveTheResultsToolStripMenuItem.Image = My.Resources.Resources.DISK04
        Me.SaveTheResultsToolStripMenuItem.Name = "SaveTheResultsToolStripMenuItem"
        Me.SaveTheResultsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SaveTheResultsToolStripMenuItem.Text = "Save the Results"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(200, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'DataToolStripMenuItem
        '
        Me.DataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RearrangeDataToolStripMenuItem, Me.SwitchRowsColsToolStripMenuItem, Me.GroupingDataToolStripMenuItem, Me.RandomSampleToolStripMenuItem, Me.NewDataFromTheOriginalDataToolStripMenuItem, Me.ToolStripSeparator7, Me.MakeATableToolStripMenuItem, Me.CountDataToolStripMenuItem})
        Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
        Me.DataToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.DataToolStripMenuItem.Text = "&Data"
        '
        'RearrangeDataToolStripMenuItem
        '
        Me.RearrangeDataToolStripMenuItem.Name = "RearrangeDataToolStripMenuItem"
        Me.RearrangeDataToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.RearrangeDataToolStripMenuItem.Text = "Rearrange Data..."
        '
        'SwitchRowsColsToolStripMenuItem
        '
        Me.SwitchRowsColsToolStripMenuItem.Name = "SwitchRowsColsToolStripMenuItem"
        Me.SwitchRowsColsToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.SwitchRowsColsToolStripMenuItem.Text = "Switch Rows and Columns"
        '
        'GroupingDataToolStripMenuItem
        '
        Me.GroupingDataToolStripMenuItem.Name = "GroupingDataToolStripMenuItem"
        Me.GroupingDataToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.GroupingDataToolStripMenuItem.Text = "Divide Raw Data..."
        '
        'RandomSampleToolStripMenuItem
        '
        Me.RandomSampleToolStripMenuItem.Name = "RandomSampleToolStripMenuItem"
        Me.RandomSampleToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.RandomSampleToolStripMenuItem.Text = "Random Sample..."
        '
        'NewDataFromTheOriginalDataToolStripMenuItem
        '
        Me.NewDataFromTheOriginalDataToolStripMenuItem.Name = "NewDataFromTheOriginalDataToolStripMenuItem"
        Me.NewDataFromTheOriginalDataToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewDataFromTheOriginalDataToolStripMenuItem.Text = "Generate New Data Sets..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(211, 6)
        '
        'MakeATableToolStripMenuItem
        '
        Me.MakeATableToolStripMenuItem.Name = "MakeATableToolStripMenuItem"
        Me.MakeATableToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.MakeATableToolStripMenuItem.Text = "Make a Table"
        '
        'CountDataToolStripMenuItem
        '
        Me.CountDataToolStripMenuItem.Name = "CountDataToolStripMenuItem"
        Me.CountDataToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.CountDataToolStripMenuItem.Text = "Count Data"
        '
        'DecriptiveToolStripMenuItem
        '
        Me.DecriptiveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicToolStripMenuItem, Me.TableToolStripMenuItem, Me.DotPlotToolStripMenuItem, Me.BoxandWhiskersToolStripMenuItem, Me.StemandLeafToolStripMenuItem, Me.ToolStripMenuItem8, Me.HistogramToolStripMenuItem, Me.KernelDensityEstimationToolStripMenuItem, Me.ToolStripSeparator5, Me.CovarianceToolStripMenuItem, Me.CovarianceMatrixToolStripMenuItem1, Me.ToolStripSeparator18, Me.ScatterplotToolStripMenuItem, Me.ToolStripSeparator6, Me.FindZValuesToolStripMenuItem1})
        Me.DecriptiveToolStripMenuItem.Name = "DecriptiveToolStripMenuItem"
        Me.DecriptiveToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.DecriptiveToolStripMenuItem.Text = "D&escriptive"
        '
        'BasicToolStripMenuItem
        '
        Me.BasicToolStripMenuItem.Name = "BasicToolStripMenuItem"
        Me.BasicToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.BasicToolStripMenuItem.Text = "Basic"
        '
        'TableToolStripMenuItem
        '
        Me.TableToolStripMenuItem.Name = "TableToolStripMenuItem"
        Me.TableToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.TableToolStripMenuItem.Text = "Table"
        '
        'DotPlotToolStripMenuItem
        '
        Me.DotPlotToolStripMenuItem.Name = "DotPlotToolStripMenuItem"
        Me.DotPlotToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.DotPlotToolStripMenuItem.Text = "Dot Plot..."
        '
        'BoxandWhiskersToolStripMenuItem
        '
        Me.BoxandWhiskersToolStripMenuItem.Name = "BoxandWhiskersToolStripMenuItem"
        Me.BoxandWhiskersToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.BoxandWhiskersToolStripMenuItem.Text = "Box-and-Whiskers..."
        '
        'StemandLeafToolStripMenuItem
        '
        Me.StemandLeafToolStripMenuItem.Name = "StemandLeafToolStripMenuItem"
        Me.StemandLeafToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.StemandLeafToolStripMenuItem.Text = "Stem-and-Leaf..."
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(217, 22)
        Me.ToolStripMenuItem8.Text = "Frenquency Table..."
        '
        'HistogramToolStripMenuItem
        '
        Me.HistogramToolStripMenuItem.Name = "HistogramToolStripMenuItem"
        Me.HistogramToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.HistogramToolStripMenuItem.Text = "Histogram..."
        '
        'KernelDensityEstimationToolStripMenuItem
        '
        Me.KernelDensityEstimationToolStripMenuItem.Name = "KernelDensityEstimationToolStripMenuItem"
        Me.KernelDensityEstimationToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.KernelDensityEstimationToolStripMenuItem.Text = "Kernel Density Estimation..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(214, 6)
        '
        'CovarianceToolStripMenuItem
        '
        Me.CovarianceToolStripMenuItem.Name = "CovarianceToolStripMenuItem"
        Me.CovarianceToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CovarianceToolStripMenuItem.Text = "Covariance"
        '
        'CovarianceMatrixToolStripMenuItem1
        '
        Me.CovarianceMatrixToolStripMenuItem1.Name = "CovarianceMatrixToolStripMenuItem1"
        Me.CovarianceMatrixToolStripMenuItem1.Size = New System.Drawing.Size(217, 22)
        Me.CovarianceMatrixToolStripMenuItem1.Text = "Covariance Matrix"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(214, 6)
        '
        'ScatterplotToolStripMenuItem
        '
        Me.ScatterplotToolStripMenuItem.Name = "ScatterplotToolStripMenuItem"
        Me.ScatterplotToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ScatterplotToolStripMenuItem.Text = "Scatter Plot..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(214, 6)
        '
        'FindZValuesToolStripMenuItem1
        '
        Me.FindZValuesToolStripMenuItem1.Name = "FindZValuesToolStripMenuItem1"
        Me.FindZValuesToolStripMenuItem1.Size = New System.Drawing.Size(217, 22)
        Me.FindZValuesToolStripMenuItem1.Text = "Find Z-Values"
        '
        'ParametricToolStripMenuItem
        '
        Me.ParametricToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalityTestToolStripMenuItem, Me.ConfidienceIntervalForMeanToolStripMenuItem, Me.OneGroupTTestToolStripMenuItem, Me.ToolStripSeparator13, Me.TestForTwoPopulationMeansToolStripMenuItem, Me.ToolStripSeparator17, Me.AnalysisOfVarianceToolStripMenuItem, Me.ToolStripSeparator14, Me.ConfidenceIntervalForStandardDeviationToolStripMenuItem, Me.ChiSquareTestForVarianceToolStripMenuItem, Me.FtestForEqualityOfTwoVariancesToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripSeparator4, Me.PearsonCorrelationToolStripMenuItem, Me.LinearRegressionToolStripMenuItem, Me.MultipleLinearRegressionToolStripMenuItem, Me.ToolStripSeparator10, Me.AnalysisOfCovarianceToolStripMenuItem})
        Me.ParametricToolStripMenuItem.Name = "ParametricToolStripMenuItem"
        Me.ParametricToolStripMenuItem.Size = New System.Drawing.Size(76, 20)
        Me.ParametricToolStripMenuItem.Text = "&Parametric"
        '
        'NormalityTestToolStripMenuItem
        '
        Me.NormalityTestToolStripMenuItem.Name = "NormalityTestToolStripMenuItem"
        Me.NormalityTestToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.NormalityTestToolStripMenuItem.Text = "Normality Tests..."
        '
        'ConfidienceIntervalForMeanToolStripMenuItem
        '
        Me.ConfidienceIntervalForMeanToolStripMenuItem.Name = "ConfidienceIntervalForMeanToolStripMenuItem"
        Me.ConfidienceIntervalForMeanToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.ConfidienceIntervalForMeanToolStripMenuItem.Text = "Confidence Interval for the Mean..."
        '
        'OneGroupTTestToolStripMenuItem
        '
        Me.OneGroupTTestToolStripMenuItem.Name = "OneGroupTTestToolStripMenuItem"
        Me.OneGroupTTestToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.OneGroupTTestToolStripMenuItem.Text = "Test for a Population Mean..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(304, 6)
        '
        'TestForTwoPopulationMeansToolStripMenuItem
        '
        Me.TestForTwoPopulationMeansToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TTestIndependentSamplesToolStripMenuItem, Me.PairedTTestToolStripMenuItem1})
        Me.TestForTwoPopulationMeansToolStripMenuItem.Name = "TestForTwoPopulationMeansToolStripMenuItem"
        Me.TestForTwoPopulationMeansToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.TestForTwoPopulationMeansToolStripMenuItem.Text = "Test for Two Population Means"
        '
        'TTestIndependentSamplesToolStripMenuItem
        '
        Me.TTestIndependentSamplesToolStripMenuItem.Name = "TTestIndependentSamplesToolStripMenuItem"
        Me.TTestIndependentSamplesToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.TTestIndependentSamplesToolStripMenuItem.Text = "t-Test (Independent Samples)..."
        '
        'PairedTTestToolStripMenuItem1
        '
        Me.PairedTTestToolStripMenuItem1.Name = "PairedTTestToolStripMenuItem1"
        Me.PairedTTestToolStripMenuItem1.Size = New System.Drawing.Size(237, 22)
        Me.PairedTTestToolStripMenuItem1.Text = "Paired t-Test..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(304, 6)
        '
        'AnalysisOfVarianceToolStripMenuItem
        '
        Me.AnalysisOfVarianceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OneWayANOVAToolStripMenuItem1, Me.TwoWayANOVAnoRepetitionToolStripMenuItem1, Me.TwoWayANOVArepetitionToolStripMenuItem1})
        Me.AnalysisOfVarianceToolStripMenuItem.Name = "AnalysisOfVarianceToolStripMenuItem"
        Me.AnalysisOfVarianceToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.AnalysisOfVarianceToolStripMenuItem.Text = "Analysis of Variance"
        '
        'OneWayANOVAToolStripMenuItem1
        '
        Me.OneWayANOVAToolStripMenuItem1.Name = "OneWayANOVAToolStripMenuItem1"
        Me.OneWayANOVAToolStripMenuItem1.Size = New System.Drawing.Size(268, 22)
        Me.OneWayANOVAToolStripMenuItem1.Text = "One-Way ANOVA..."
        '
        'TwoWayANOVAnoRepetitionToolStripMenuItem1
        '
        Me.TwoWayANOVAnoRepetitionToolStripMenuItem1.Name = "TwoWayANOVAnoRepetitionToolStripMenuItem1"
        Me.TwoWayANOVAnoRepetitionToolStripMenuItem1.Size = New System.Drawing.Size(268, 22)
        Me.TwoWayANOVAnoRepetitionToolStripMenuItem1.Text = "Two-Way ANOVA (no replication)..."
        '
        'TwoWayANOVArepetitionToolStripMenuItem1
        '
        Me.TwoWayANOVArepetitionToolStripMenuItem1.Name = "TwoWayANOVArepetitionToolStripMenuItem1"
        Me.TwoWayANOVArepetitionToolStripMenuItem1.Size = New System.Drawing.Size(268, 22)
        Me.TwoWayANOVArepetitionToolStripMenuItem1.Text = "Two-Way ANOVA (with replication)..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(304, 6)
        '
        'ConfidenceIntervalForStandardDeviationToolStripMenuItem
        '
        Me.ConfidenceIntervalForStandardDeviationToolStripMenuItem.Name = "ConfidenceIntervalForStandardDeviationToolStripMenuItem"
        Me.ConfidenceIntervalForStandardDeviationToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.ConfidenceIntervalForStandardDeviationToolStripMenuItem.Text = "Confidence Interval for Standard Deviation..."
        '
        'ChiSquareTestForVarianceToolStripMenuItem
        '
        Me.ChiSquareTestForVarianceToolStripMenuItem.Name = "ChiSquareTestForVarianceToolStripMenuItem"
        Me.ChiSquareTestForVarianceToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.ChiSquareTestForVarianceToolStripMenuItem.Text = "Chi-Square Test for Variance..."
        '
        'FtestForEqualityOfTwoVariancesToolStripMenuItem
        '
        Me.FtestForEqualityOfTwoVariancesToolStripMenuItem.Name = "FtestForEqualityOfTwoVariancesToolStripMenuItem"
        Me.FtestForEqualityOfTwoVariancesToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.FtestForEqualityOfTwoVariancesToolStripMenuItem.Text = "F-Test for Equality of Two Variances..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(307, 22)
        Me.ToolStripMenuItem1.Text = "Bartlett's Test for Variances..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(304, 6)
        '
        'PearsonCorrelationToolStripMenuItem
        '
        Me.PearsonCorrelationToolStripMenuItem.Name = "PearsonCorrelationToolStripMenuItem"
        Me.PearsonCorrelationToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.PearsonCorrelationToolStripMenuItem.Text = "Pearson Correlation..."
        '
        'LinearRegressionToolStripMenuItem
        '
        Me.LinearRegressionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinearToolStripMenuItem, Me.QuadraticToolStripMenuItem, Me.CubicToolStripMenuItem, Me.RationalToolStripMenuItem, Me.SquareRootToolStripMenuItem, Me.CubeRootToolStripMenuItem, Me.ExponentialToolStripMenuItem, Me.LogarithmicToolStripMenuItem, Me.LogisticSigmoidToolStripMenuItem})
        Me.LinearRegressionToolStripMenuItem.Name = "LinearRegressionToolStripMenuItem"
        Me.LinearRegressionToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.LinearRegressionToolStripMenuItem.Text = "Simple Regression"
        '
        'LinearToolStripMenuItem
        '
        Me.LinearToolStripMenuItem.Name = "LinearToolStripMenuItem"
        Me.LinearToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.LinearToolStripMenuItem.Text = "Linear..."
        '
        'QuadraticToolStripMenuItem
        '
        Me.QuadraticToolStripMenuItem.Name = "QuadraticToolStripMenuItem"
        Me.QuadraticToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.QuadraticToolStripMenuItem.Text = "Quadratic..."
        '
        'CubicToolStripMenuItem
        '
        Me.CubicToolStripMenuItem.Name = "CubicToolStripMenuItem"
        Me.CubicToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.CubicToolStripMenuItem.Text = "Cubic..."
        '
        'RationalToolStripMenuItem
        '
        Me.RationalToolStripMenuItem.Name = "RationalToolStripMenuItem"
        Me.RationalToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.RationalToolStripMenuItem.Text = "Rational..."
        '
        'SquareRootToolStripMenuItem
        '
        Me.SquareRootToolStripMenuItem.Name = "SquareRootToolStripMenuItem"
        Me.SquareRootToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SquareRootToolStripMenuItem.Text = "Square Root..."
        '
        'CubeRootToolStripMenuItem
        '
        Me.CubeRootToolStripMenuItem.Name = "CubeRootToolStripMenuItem"
        Me.CubeRootToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.CubeRootToolStripMenuItem.Text = "Cube Root..."
        '
        'ExponentialToolStripMenuItem
        '
        Me.ExponentialToolStripMenuItem.Name = "ExponentialToolStripMenuItem"
        Me.ExponentialToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ExponentialToolStripMenuItem.Text = "Exponential..."
        '
        'LogarithmicToolStripMenuItem
        '
        Me.LogarithmicToolStripMenuItem.Name = "LogarithmicToolStripMenuItem"
        Me.LogarithmicToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.LogarithmicToolStripMenuItem.Text = "Logarithmic..."
        '
        'LogisticSigmoidToolStripMenuItem
        '
        Me.LogisticSigmoidToolStripMenuItem.Name = "LogisticSigmoidToolStripMenuItem"
        Me.LogisticSigmoidToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.LogisticSigmoidToolStripMenuItem.Text = "Sigmoid..."
        '
        'MultipleLinearRegressionToolStripMenuItem
        '
        Me.MultipleLinearRegressionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinearToolStripMenuItem1, Me.TwoToolStripMenuItem})
        Me.MultipleLinearRegressionToolStripMenuItem.Name = "MultipleLinearRegressionToolStripMenuItem"
        Me.MultipleLinearRegressionToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.MultipleLinearRegressionToolStripMenuItem.Text = "Multiple Regression"
        '
        'LinearToolStripMenuItem1
        '
        Me.LinearToolStripMenuItem1.Name = "LinearToolStripMenuItem1"
        Me.LinearToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.LinearToolStripMenuItem1.Text = "Linear..."
        '
        'TwoToolStripMenuItem
        '
        Me.TwoToolStripMenuItem.Name = "TwoToolStripMenuItem"
        Me.TwoToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.TwoToolStripMenuItem.Text = "Two Interactive Variables..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(304, 6)
        '
        'AnalysisOfCovarianceToolStripMenuItem
        '
        Me.AnalysisOfCovarianceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OneWayANCOVAToolStripMenuItem1})
        Me.AnalysisOfCovarianceToolStripMenuItem.Name = "AnalysisOfCovarianceToolStripMenuItem"
        Me.AnalysisOfCovarianceToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.AnalysisOfCovarianceToolStripMenuItem.Text = "Analysis of Covariance"
        '
        'OneWayANCOVAToolStripMenuItem1
        '
        Me.OneWayANCOVAToolStripMenuItem1.Name = "OneWayANCOVAToolStripMenuItem1"
        Me.OneWayANCOVAToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.OneWayANCOVAToolStripMenuItem1.Text = "One-Way ANCOVA..."
        '
        'NonparametricToolStripMenuItem
        '
        Me.NonparametricToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OneSampleToolStripMenuItem, Me.ToolStripSeparator16, Me.TwoSamplesUnpairedToolStripMenuItem, Me.TwoSamplesPairedToolStripMenuItem, Me.ToolStripSeparator23, Me.ThreeOrMoreSamplesToolStripMenuItem, Me.ToolStripSeparator24, Me.BlockDesignToolStripMenuItem, Me.ToolStripSeparator3, Me.VariabilityTestToolStripMenuItem, Me.ToolStripSeparator15, Me.CorrelationToolStripMenuItem})
        Me.NonparametricToolStripMenuItem.Name = "NonparametricToolStripMenuItem"
        Me.NonparametricToolStripMenuItem.Size = New System.Drawing.Size(99, 20)
        Me.NonparametricToolStripMenuItem.Text = "&Nonparametric"
        '
        'OneSampleToolStripMenuItem
        '
        Me.OneSampleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RandomnessTestForSequenceToolStripMenuItem, Me.OneSampleSignTestToolStripMenuItem, Me.WilcoxonSignedRankTestOneSampleToolStripMenuItem1})
        Me.OneSampleToolStripMenuItem.Name = "OneSampleToolStripMenuItem"
        Me.OneSampleToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OneSampleToolStripMenuItem.Text = "One Sample..."
        '
        'RandomnessTestForSequenceToolStripMenuItem
        '
        Me.RandomnessTestForSequenceToolStripMenuItem.Name = "RandomnessTestForSequenceToolStripMenuItem"
        Me.RandomnessTestForSequenceToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.RandomnessTestForSequenceToolStripMenuItem.Text = "Randomness Test for Sequence..."
        '
        'OneSampleSignTestToolStripMenuItem
        '
        Me.OneSampleSignTestToolStripMenuItem.Name = "OneSampleSignTestToolStripMenuItem"
        Me.OneSampleSignTestToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OneSampleSignTestToolStripMenuItem.Text = "One Sample Sign Test..."
        '
        'WilcoxonSignedRankTestOneSampleToolStripMenuItem1
        '
        Me.WilcoxonSignedRankTestOneSampleToolStripMenuItem1.Name = "WilcoxonSignedRankTestOneSampleToolStripMenuItem1"
        Me.WilcoxonSignedRankTestOneSampleToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.WilcoxonSignedRankTestOneSampleToolStripMenuItem1.Text = "Wilcoxon Signed-Rank Test..."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(207, 6)
        '
        'TwoSamplesUnpairedToolStripMenuItem
        '
        Me.TwoSamplesUnpairedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RandomnessTestForTwoSamplesToolStripMenuItem, Me.WaldWolfowitzRunsTestToolStripMenuItem1, Me.MannWhitneyUTestToolStripMenuItem1, Me.KolmogorovSmirnovTestToolStripMenuItem, Me.FlignerPolicelloTestToolStripMenuItem1})
        Me.TwoSamplesUnpairedToolStripMenuItem.Name = "TwoSamplesUnpairedToolStripMenuItem"
        Me.TwoSamplesUnpairedToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TwoSamplesUnpairedToolStripMenuItem.Text = "Two Samples (Unpaired)..."
        '
        'RandomnessTestForTwoSamplesToolStripMenuItem
        '
        Me.RandomnessTestForTwoSamplesToolStripMenuItem.Name = "RandomnessTestForTwoSamplesToolStripMenuItem"
        Me.RandomnessTestForTwoSamplesToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.RandomnessTestForTwoSamplesToolStripMenuItem.Text = "Randomness Test for Two Samples..."
        '
        'WaldWolfowitzRunsTestToolStripMenuItem1
        '
        Me.WaldWolfowitzRunsTestToolStripMenuItem1.Name = "WaldWolfowitzRunsTestToolStripMenuItem1"
        Me.WaldWolfowitzRunsTestToolStripMenuItem1.Size = New System.Drawing.Size(263, 22)
        Me.WaldWolfowitzRunsTestToolStripMenuItem1.Text = "Wald-Wolfowitz Runs Test..."
        '
        'MannWhitneyUTestToolStripMenuItem1
        '
        Me.MannWhitneyUTestToolStripMenuItem1.Name = "MannWhitneyUTestToolStripMenuItem1"
        Me.MannWhitneyUTestToolStripMenuItem1.Size = New System.Drawing.Size(263, 22)
        Me.MannWhitneyUTestToolStripMenuItem1.Text = "Mann-Whitney U Test..."
        '
        'KolmogorovSmirnovTestToolStripMenuItem
        '
        Me.KolmogorovSmirnovTestToolStripMenuItem.Name = "KolmogorovSmirnovTestToolStripMenuItem"
        Me.KolmogorovSmirnovTestToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.KolmogorovSmirnovTestToolStripMenuItem.Text = "Kolmogorov-Smirnov Test..."
        '
        'FlignerPolicelloTestToolStripMenuItem1
        '
        Me.FlignerPolicelloTestToolStripMenuItem1.Name = "FlignerPolicelloTestToolStripMenuItem1"
        Me.FlignerPolicelloTestToolStripMenuItem1.Size = New System.Drawing.Size(263, 22)
        Me.FlignerPolicelloTestToolStripMenuItem1.Text = "Fligner-Policello Test..."
        '
        'TwoSamplesPairedToolStripMenuItem
        '
        Me.TwoSamplesPairedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwoSampleSignTestToolStripMenuItem1, Me.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem})
        Me.TwoSamplesPairedToolStripMenuItem.Name = "TwoSamplesPairedToolStripMenuItem"
        Me.TwoSamplesPairedToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TwoSamplesPairedToolStripMenuItem.Text = "Two Samples (Paired)..."
        '
        'TwoSampleSignTestToolStripMenuItem1
        '
        Me.TwoSampleSignTestToolStripMenuItem1.Name = "TwoSampleSignTestToolStripMenuItem1"
        Me.TwoSampleSignTestToolStripMenuItem1.Size = New System.Drawing.Size(226, 22)
        Me.TwoSampleSignTestToolStripMenuItem1.Text = "Two Sample Sign Test..."
        '
        'WilcoxonSignedRankTestPairedSamplesToolStripMenuItem
        '
        Me.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem.Name = "WilcoxonSignedRankTestPairedSamplesToolStripMenuItem"
        Me.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.WilcoxonSignedRankTestPairedSamplesToolStripMenuItem.Text = "Wilcoxon Signed-Rank Test..."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(207, 6)
        '
        'ThreeOrMoreSamplesToolStripMenuItem
        '
        Me.ThreeOrMoreSamplesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KruskalWallisHTestToolStripMenuItem, Me.MedianTestToolStripMenuItem, Me.JonckheereTerpstraTestToolStripMenuItem1})
        Me.ThreeOrMoreSamplesToolStripMenuItem.Name = "ThreeOrMoreSamplesToolStripMenuItem"
        Me.ThreeOrMoreSamplesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ThreeOrMoreSamplesToolStripMenuItem.Text = "Three or More Samples..."
        '
        'KruskalWallisHTestToolStripMenuItem
        '
        Me.KruskalWallisHTestToolStripMenuItem.Name = "KruskalWallisHTestToolStripMenuItem"
        Me.KruskalWallisHTestToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.KruskalWallisHTestToolStripMenuItem.Text = "Kruskal-Wallis H Test..."
        '
        'MedianTestToolStripMenuItem
        '
        Me.MedianTestToolStripMenuItem.Name = "MedianTestToolStripMenuItem"
        Me.MedianTestToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.MedianTestToolStripMenuItem.Text = "Median Test..."
        '
        'JonckheereTerpstraTestToolStripMenuItem1
        '
        Me.JonckheereTerpstraTestToolStripMenuItem1.Name = "JonckheereTerpstraTestToolStripMenuItem1"
        Me.JonckheereTerpstraTestToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.JonckheereTerpstraTestToolStripMenuItem1.Text = "Jonckheere-Terpstra Test..."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(207, 6)
        '
        'BlockDesignToolStripMenuItem
        '
        Me.BlockDesignToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FriedmanTestToolStripMenuItem1, Me.QuadeTestToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator20, Me.SkillingsMackTestToolStripMenuItem, Me.DurbinTestToolStripMenuItem})
        Me.BlockDesignToolStripMenuItem.Name = "BlockDesignToolStripMenuItem"
        Me.BlockDesignToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.BlockDesignToolStripMenuItem.Text = "Block Design..."
        '
        'FriedmanTestToolStripMenuItem1
        '
        Me.FriedmanTestToolStripMenuItem1.Name = "FriedmanTestToolStripMenuItem1"
        Me.FriedmanTestToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.FriedmanTestToolStripMenuItem1.Text = "Friedman Test..."
        '
        'QuadeTestToolStripMenuItem1
        '
        Me.QuadeTestToolStripMenuItem1.Name = "QuadeTestToolStripMenuItem1"
        Me.QuadeTestToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.QuadeTestToolStripMenuItem1.Text = "Quade Test..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem2.Text = "Page's L Trend Test..."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(180, 6)
        '
        'SkillingsMackTestToolStripMenuItem
        '
        Me.SkillingsMackTestToolStripMenuItem.Name = "SkillingsMackTestToolStripMenuItem"
        Me.SkillingsMackTestToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.SkillingsMackTestToolStripMenuItem.Text = "Skillings-Mack Test..."
        '
        'DurbinTestToolStripMenuItem
        '
        Me.DurbinTestToolStripMenuItem.Name = "DurbinTestToolStripMenuItem"
        Me.DurbinTestToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.DurbinTestToolStripMenuItem.Text = "Durbin Test..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(207, 6)
        '
        'VariabilityTestToolStripMenuItem
        '
        Me.VariabilityTestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SiegelTukeyTestToolStripMenuItem, Me.LevenesTestForVarianceToolStripMenuItem1})
        Me.VariabilityTestToolStripMenuItem.Name = "VariabilityTestToolStripMenuItem"
        Me.VariabilityTestToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.VariabilityTestToolStripMenuItem.Text = "Variance Test..."
        '
        'SiegelTukeyTestToolStripMenuItem
        '
        Me.SiegelTukeyTestToolStripMenuItem.Name = "SiegelTukeyTestToolStripMenuItem"
        Me.SiegelTukeyTestToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.SiegelTukeyTestToolStripMenuItem.Text = "Siegel-Tukey Test..."
        '
        'LevenesTestForVarianceToolStripMenuItem1
        '
        Me.LevenesTestForVarianceToolStripMenuItem1.Name = "LevenesTestForVarianceToolStripMenuItem1"
        Me.LevenesTestForVarianceToolStripMenuItem1.Size = New System.Drawing.Size(216, 22)
        Me.LevenesTestForVarianceToolStripMenuItem1.Text = "Levene's Test for Variance..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(207, 6)
        '
        'CorrelationToolStripMenuItem
        '
        Me.CorrelationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpearmanRankCorrelationTestToolStripMenuItem, Me.KendallCoefficientWToolStripMenuItem})
        Me.CorrelationToolStripMenuItem.Name = "CorrelationToolStripMenuItem"
        Me.CorrelationToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CorrelationToolStripMenuItem.Text = "Correlation..."
        '
        'SpearmanRankCorrelationTestToolStripMenuItem
        '
        Me.SpearmanRankCorrelationTestToolStripMenuItem.Name = "SpearmanRankCorrelationTestToolStripMenuItem"
        Me.SpearmanRankCorrelationTestToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.SpearmanRankCorrelationTestToolStripMenuItem.Text = "Spearman Rank Correlation Test..."
        '
        'KendallCoefficientWToolStripMenuItem
        '
        Me.KendallCoefficientWToolStripMenuItem.Name = "KendallCoefficientWToolStripMenuItem"
        Me.KendallCoefficientWToolStripMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.KendallCoefficientWToolStripMenuItem.Text = "Kendall Coefficient W..."
        '
        'BinomialToolStripMenuItem
        '
        Me.BinomialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CountToolStripMenuItem, Me.OneSampleProportionTestToolStripMenuItem, Me.ToolStripSeparator12, Me.TwoSampleProportionTestToolStripMenuItem, Me.ChiSquareGoodnessofFitTestToolStripMenuItem1, Me.GTestOfGoodnessOfFitToolStripMenuItem, Me.McNemarTestToolStripMenuItem, Me.ToolStripSeparator21, Me.FisherExactTestToolStripMenuItem, Me.ChiSquareIndependenceTestToolStripMenuItem1, Me.GTestOfIndependenceToolStripMenuItem, Me.ChiSquareHomogeneityTestToolStripMenuItem, Me.CochranQTestToolStripMenuItem, Me.ToolStripSeparator11, Me.ContingencyCoefficientToolStripMenuItem, Me.SimpleLogisticRegressionToolStripMenuItem})
        Me.BinomialToolStripMenuItem.Name = "BinomialToolStripMenuItem"
        Me.BinomialToolStripMenuItem.Size = New System.Drawing.Size(79, 20)
        Me.BinomialToolStripMenuItem.Text = "&Categorical"
        '
        'CountToolStripMenuItem
        '
        Me.CountToolStripMenuItem.Name = "CountToolStripMenuItem"
        Me.CountToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CountToolStripMenuItem.Text = "Count Nominal Data"
        '
        'OneSampleProportionTestToolStripMenuItem
        '
        Me.OneSampleProportionTestToolStripMenuItem.Name = "OneSampleProportionTestToolStripMenuItem"
        Me.OneSampleProportionTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.OneSampleProportionTestToolStripMenuItem.Text = "One Sample Proportion Test..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(251, 6)
        '
        'TwoSampleProportionTestToolStripMenuItem
        '
        Me.TwoSampleProportionTestToolStripMenuItem.Name = "TwoSampleProportionTestToolStripMenuItem"
        Me.TwoSampleProportionTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.TwoSampleProportionTestToolStripMenuItem.Text = "Two Sample Proportion Test..."
        '
        'ChiSquareGoodnessofFitTestToolStripMenuItem1
        '
        Me.ChiSquareGoodnessofFitTestToolStripMenuItem1.Name = "ChiSquareGoodnessofFitTestToolStripMenuItem1"
        Me.ChiSquareGoodnessofFitTestToolStripMenuItem1.Size = New System.Drawing.Size(254, 22)
        Me.ChiSquareGoodnessofFitTestToolStripMenuItem1.Text = "Chi-Square Goodness-of-Fit Test..."
        '
        'GTestOfGoodnessOfFitToolStripMenuItem
        '
        Me.GTestOfGoodnessOfFitToolStripMenuItem.Name = "GTestOfGoodnessOfFitToolStripMenuItem"
        Me.GTestOfGoodnessOfFitToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GTestOfGoodnessOfFitToolStripMenuItem.Text = "G-Test of Goodness of Fit..."
        '
        'McNemarTestToolStripMenuItem
        '
        Me.McNemarTestToolStripMenuItem.Name = "McNemarTestToolStripMenuItem"
        Me.McNemarTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.McNemarTestToolStripMenuItem.Text = "McNemar Test..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(251, 6)
        '
        'FisherExactTestToolStripMenuItem
        '
        Me.FisherExactTestToolStripMenuItem.Name = "FisherExactTestToolStripMenuItem"
        Me.FisherExactTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.FisherExactTestToolStripMenuItem.Text = "Fisher Exact Test..."
        '
        'ChiSquareIndependenceTestToolStripMenuItem1
        '
        Me.ChiSquareIndependenceTestToolStripMenuItem1.Name = "ChiSquareIndependenceTestToolStripMenuItem1"
        Me.ChiSquareIndependenceTestToolStripMenuItem1.Size = New System.Drawing.Size(254, 22)
        Me.ChiSquareIndependenceTestToolStripMenuItem1.Text = "Chi-Square Independence Test..."
        '
        'GTestOfIndependenceToolStripMenuItem
        '
        Me.GTestOfIndependenceToolStripMenuItem.Name = "GTestOfIndependenceToolStripMenuItem"
        Me.GTestOfIndependenceToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.GTestOfIndependenceToolStripMenuItem.Text = "G-Test of Independence..."
        '
        'ChiSquareHomogeneityTestToolStripMenuItem
        '
        Me.ChiSquareHomogeneityTestToolStripMenuItem.Name = "ChiSquareHomogeneityTestToolStripMenuItem"
        Me.ChiSquareHomogeneityTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.ChiSquareHomogeneityTestToolStripMenuItem.Text = "Chi-Square Homogeneity Test..."
        '
        'CochranQTestToolStripMenuItem
        '
        Me.CochranQTestToolStripMenuItem.Name = "CochranQTestToolStripMenuItem"
        Me.CochranQTestToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.CochranQTestToolStripMenuItem.Text = "Cochran Q Test..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(251, 6)
        '
        'ContingencyCoefficientToolStripMenuItem
        '
        Me.ContingencyCoefficientToolStripMenuItem.Name = "ContingencyCoefficientToolStripMenuItem"
        Me.ContingencyCoefficientToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.ContingencyCoefficientToolStripMenuItem.Text = "Measure of Association"
        '
        'SimpleLogisticRegressionToolStripMenuItem
        '
        Me.SimpleLogisticRegressionToolStripMenuItem.Name = "SimpleLogisticRegressionToolStripMenuItem"
        Me.SimpleLogisticRegressionToolStripMenuItem.Size = New System.Drawing.Size(254, 22)
        Me.SimpleLogisticRegressionToolStripMenuItem.Text = "Binary Logistic Regression..."
        '
        'AnalysisToolStripMenuItem
        '
        Me.AnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalysisOfVarianceMANOVAToolStripMenuItem, Me.PrincipalComponentAnalysisToolStripMenuItem})
        Me.AnalysisToolStripMenuItem.Name = "AnalysisToolStripMenuItem"
        Me.AnalysisToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.AnalysisToolStripMenuItem.Text = "Multivariate"
        '
        'AnalysisOfVarianceMANOVAToolStripMenuItem
        '
        Me.AnalysisOfVarianceMANOVAToolStripMenuItem.Name = "AnalysisOfVarianceMANOVAToolStripMenuItem"
        Me.AnalysisOfVarianceMANOVAToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.AnalysisOfVarianceMANOVAToolStripMenuItem.Text = "Analysis of Variance(One-Way MANOVA)..."
        '
        'PrincipalComponentAnalysisToolStripMenuItem
        '
        Me.PrincipalComponentAnalysisToolStripMenuItem.Name = "PrincipalComponentAnalysisToolStripMenuItem"
        Me.PrincipalComponentAnalysisToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.PrincipalComponentAnalysisToolStripMenuItem.Text = "Principal Components Analysis(PCA)..."
        '
        'TablesToolStripMenuItem
        '
        Me.TablesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardNormalDistributionToolStripMenuItem, Me.StudentsTDistributionToolStripMenuItem, Me.ChiSquareDistributionToolStripMenuItem, Me.FDistributionToolStripMenuItem, Me.ToolStripSeparator1, Me.BinomialProbabilitiesToolStripMenuItem, Me.PoissonTableToolStripMenuItem, Me.UTableToolStripMenuItem, Me.ToolStripSeparator2, Me.RandomNumbersToolStripMenuItem, Me.RandomNumbersFromNormalDistributionToolStripMenuItem})
        Me.TablesToolStripMenuItem.Name = "TablesToolStripMenuItem"
        Me.TablesToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.TablesToolStripMenuItem.Text = "&Tables"
        '
        'StandardNormalDistributionToolStripMenuItem
        '
        Me.StandardNormalDistributionToolStripMenuItem.Name = "StandardNormalDistributionToolStripMenuItem"
        Me.StandardNormalDistributionToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.StandardNormalDistributionToolStripMenuItem.Text = "Standard Normal Distribution..."
        '
        'StudentsTDistributionToolStripMenuItem
        '
        Me.StudentsTDistributionToolStripMenuItem.Name = "StudentsTDistributionToolStripMenuItem"
        Me.StudentsTDistributionToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.StudentsTDistributionToolStripMenuItem.Text = "Student's t-Distribution..."
        '
        'ChiSquareDistributionToolStripMenuItem
        '
        Me.ChiSquareDistributionToolStripMenuItem.Name = "ChiSquareDistributionToolStripMenuItem"
        Me.ChiSquareDistributionToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.ChiSquareDistributionToolStripMenuItem.Text = "Chi-Square Distribution..."
        '
        'FDistributionToolStripMenuItem
        '
        Me.FDistributionToolStripMenuItem.Name = "FDistributionToolStripMenuItem"
        Me.FDistributionToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.FDistributionToolStripMenuItem.Text = "F-Distribution..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(314, 6)
        '
        'BinomialProbabilitiesToolStripMenuItem
        '
        Me.BinomialProbabilitiesToolStripMenuItem.Name = "BinomialProbabilitiesToolStripMenuItem"
        Me.BinomialProbabilitiesToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.BinomialProbabilitiesToolStripMenuItem.Text = "Binomial Table..."
        '
        'PoissonTableToolStripMenuItem
        '
        Me.PoissonTableToolStripMenuItem.Name = "PoissonTableToolStripMenuItem"
        Me.PoissonTableToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.PoissonTableToolStripMenuItem.Text = "Poisson Table..."
        '
        'UTableToolStripMenuItem
        '
        Me.UTableToolStripMenuItem.Name = "UTableToolStripMenuItem"
        Me.UTableToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.UTableToolStripMenuItem.Text = "U Table..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(314, 6)
        '
        'RandomNumbersToolStripMenuItem
        '
        Me.RandomNumbersToolStripMenuItem.Name = "RandomNumbersToolStripMenuItem"
        Me.RandomNumbersToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.RandomNumbersToolStripMenuItem.Text = "Random Numbers..."
        '
        'RandomNumbersFromNormalDistributionToolStripMenuItem
        '
        Me.RandomNumbersFromNormalDistributionToolStripMenuItem.Name = "RandomNumbersFromNormalDistributionToolStripMenuItem"
        Me.RandomNumbersFromNormalDistributionToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.RandomNumbersFromNormalDistributionToolStripMenuItem.Text = "Random Numbers from Normal Distribution..."
        '
        'StudyToolStripMenuItem
        '
        Me.StudyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentralLimitTheoremToolStripMenuItem, Me.ChiSquareDistributionToolStripMenuItem1, Me.BinomialProbabilityToolStripMenuItem, Me.PoissonProbabilityToolStripMenuItem, Me.ToolStripSeparator22, Me.InverseToolStripMenuItem})
        Me.StudyToolStripMenuItem.Name = "StudyToolStripMenuItem"
        Me.StudyToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.StudyToolStripMenuItem.Text = "&Study"
        '
        'CentralLimitTheoremToolStripMenuItem
        '
        Me.CentralLimitTheoremToolStripMenuItem.Name = "CentralLimitTheoremToolStripMenuItem"
        Me.CentralLimitTheoremToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.CentralLimitTheoremToolStripMenuItem.Text = "Simulate Central Limit Theorem..."
        '
        'ChiSquareDistributionToolStripMenuItem1
        '
        Me.ChiSquareDistributionToolStripMenuItem1.Name = "ChiSquareDistributionToolStripMenuItem1"
        Me.ChiSquareDistributionToolStripMenuItem1.Size = New System.Drawing.Size(256, 22)
        Me.ChiSquareDistributionToolStripMenuItem1.Text = "Simulate Chi-Square Distribution..."
        '
        'BinomialProbabilityToolStripMenuItem
        '
        Me.BinomialProbabilityToolStripMenuItem.Name = "BinomialProbabilityToolStripMenuItem"
        Me.BinomialProbabilityToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.BinomialProbabilityToolStripMenuItem.Text = "Binomial Probability..."
        '
        'PoissonProbabilityToolStripMenuItem
        '
        Me.PoissonProbabilityToolStripMenuItem.Name = "PoissonProbabilityToolStripMenuItem"
        Me.PoissonProbabilityToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.PoissonProbabilityToolStripMenuItem.Text = "Poisson Probability..."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(253, 6)
        '
        'InverseToolStripMenuItem
        '
        Me.InverseToolStripMenuItem.Name = "InverseToolStripMenuItem"
        Me.InverseToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.InverseToolStripMenuItem.Text = "Inverse Matrix"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem1, Me.ToolStripSeparator26, Me.WindowsToolStripMenuItem1})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(46, 20)
        Me.ToolStripMenuItem7.Text = "T&ools"
        '
        'OptionsToolStripMenuItem1
        '
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.OptionsToolStripMenuItem1.Text = "Options..."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(122, 6)
        '
        'WindowsToolStripMenuItem1
        '
        Me.WindowsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDataWindowToolStripMenuItem1, Me.ViewResultWindowToolStripMenuItem1, Me.ToolStripSeparator27, Me.CascadeToolStripMenuItem1, Me.TileHorizontalToolStripMenuItem1, Me.TileVerticalToolStripMenuItem1})
        Me.WindowsToolStripMenuItem1.Name = "WindowsToolStripMenuItem1"
        Me.WindowsToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.WindowsToolStripMenuItem1.Text = "Windows"
        '
        'ViewDataWindowToolStripMenuItem1
        '
        Me.ViewDataWindowToolStripMenuItem1.Name = "ViewDataWindowToolStripMenuItem1"
        Me.ViewDataWindowToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.ViewDataWindowToolStripMenuItem1.Text = "View Data Window"
        '
        'ViewResultWindowToolStripMenuItem1
        '
        Me.ViewResultWindowToolStripMenuItem1.Name = "ViewResultWindowToolStripMenuItem1"
        Me.ViewResultWindowToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.ViewResultWindowToolStripMenuItem1.Text = "View Result Window"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(178, 6)
        '
        'CascadeToolStripMenuItem1
        '
        Me.CascadeToolStripMenuItem1.Image = My.Resources.Resources.cascade_a16
        Me.CascadeToolStripMenuItem1.Name = "CascadeToolStripMenuItem1"
        Me.CascadeToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.CascadeToolStripMenuItem1.Text = "Cascade"
        '
        'TileHorizontalToolStripMenuItem1
        '
        Me.TileHorizontalToolStripMenuItem1.Image = My.Resources.Resources.horizontal_a16
        Me.TileHorizontalToolStripMenuItem1.Name = "TileHorizontalToolStripMenuItem1"
        Me.TileHorizontalToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.TileHorizontalToolStripMenuItem1.Text = "Tile Horizontal"
        '
        'TileVerticalToolStripMenuItem1
        '
        Me.TileVerticalToolStripMenuItem1.Image = My.Resources.Resources.vertical_a16
        Me.TileVerticalToolStripMenuItem1.Name = "TileVerticalToolStripMenuItem1"
        Me.TileVerticalToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.TileVerticalToolStripMenuItem1.Text = "Tile Vertical"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HowToUseToolStripMenuItem, Me.WhichTestToolStripMenuItem1, Me.AboutBravivioToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HowToUseToolStripMenuItem
        '
        Me.HowToUseToolStripMenuItem.Image = My.Resources.Resources.help_b16
        Me.HowToUseToolStripMenuItem.Name = "HowToUseToolStripMenuItem"
        Me.HowToUseToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.HowToUseToolStripMenuItem.Text = "How to use?"
        '
        'WhichTestToolStripMenuItem1
        '
        Me.WhichTestToolStripMenuItem1.Name = "WhichTestToolStripMenuItem1"
        Me.WhichTestToolStripMenuItem1.Size = New System.Drawing.Size(146, 22)
        Me.WhichTestToolStripMenuItem1.Text = "Which Test?"
        '
        'AboutBravivioToolStripMenuItem
        '
        Me.AboutBravivioToolStripMenuItem.Image = My.Resources.Resources.about_a16
        Me.AboutBravivioToolStripMenuItem.Name = "AboutBravivioToolStripMenuItem"
        Me.AboutBravivioToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.AboutBravivioToolStripMenuItem.Text = "About Bravivio"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDataWindowToolStripMenuItem, Me.ViewResultWindowToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(180, 48)
        '
        'ViewDataWindowToolStripMenuItem
        '
        Me.ViewDataWindowToolStripMenuItem.Name = "ViewDataWindowToolStripMenuItem"
        Me.ViewDataWindowToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ViewDataWindowToolStripMenuItem.Text = "View Data window"
        '
        'ViewResultWindowToolStripMenuItem
        '
        Me.ViewResultWindowToolStripMenuItem.Name = "ViewResultWindowToolStripMenuItem"
        Me.ViewResultWindowToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ViewResultWindowToolStripMenuItem.Text = "View Result window"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 443)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Bravivio v3.6.2"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
