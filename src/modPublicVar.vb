Option Strict Off
Option Explicit On

''' <summary>
''' Fields here keep their values from one calculation to the next, so a routine sees whatever the
''' previous one left unless it sets them again.
''' </summary>
Module modPublicVar
    '***********************************************
    '   This module contains variables commonly used.
    '***********************************************

    '**** Global Code ****
    Public sCodeOri As String = "", sCode As String = ""
    Public sCoreCode As String = ""
    ''' <summary>
    ''' The runs test only appends to sDocu and never clears it, so its report follows any text
    ''' already there.
    ''' </summary>
    Public sDocu As String = ""

    '**** Old code ****
    Public sCodeOriOld As String = ""

    '**************************************************
    '   BASIC STARTUP VARIABLES
    '**************************************************
    '*** Decimal System in general ***
    Public bFreeDeci As Boolean = False
    Public iDeci As Integer = 2
    ''' <summary>
    ''' Decimal places for the probabilities and cumulative probabilities printed by the runs test.
    ''' </summary>
    Public iDeciP As Integer = 4

    '*** Number text ***
    Public iIntLength As Integer = 4
    Public iTotLength As Integer = 10
    Public isDecimalComma As Boolean = False
    Public isWindowsCHV As Integer = 1

    '***Graphics***
    Public g As Graphics
    Public b As Bitmap

    '***Probability related:***
    Public Ja1Su, Ja2Su, Ja3Su As Integer

    '*** Group related ***
    Public iGroupSu As Integer          'Number of groups
    Public sGroupName() As String
    Public sGroup2Name() As String
    Public sGroup3Name() As String
    Public sGroupShort() As String      'Short name: x, y,...
    Public bGroupName As Boolean
    Public bGoodCode As Boolean
    Public JaCa As Integer          '# of variables
    Public JaDa() As Double
    Public Ja1Na() As String
    Public Ja2Na() As String
    Public Ja3Na() As String
    ''' <summary>
    ''' iElement(g) is how many entries of dData(g, ...) are filled. The runs test reads entries 1
    ''' to iElement(g) of groups 1 and 2 and never index 0.
    ''' </summary>
    Public iElement() As Integer        'Number of data in each group
    Public iMaxElementNumber As Integer 'Max number of data for current calc
    Public iTotalElement As Integer 'Total number of data from all groups
    Public jElement(,) As Integer
    Public kElement(,,) As Integer
    Public lParenPos(,) As Long

    '*** Data ***
    Public dData(,) As Double           'Data[group, entries]
    Public dYHat() As Double

    '*** Sorted data ***
    Public dData2(,,) As Double
    Public dDataSorted(,) As Double     'Sorted version of dData
    Public dData2Sort(,,) As Double

    '*** Statistical variables of data sets ***
    Public dMin() As Double
    Public dMax() As Double
    Public dTotMin As Double
    Public dTotMax As Double
    Public dQuartile(,) As Double
    Public dOverallMedian As Double
    Public iLen() As Integer
    Public dMean() As Double
    Public dMode(,) As Double
    Public dSum() As Double
    Public dSqSum() As Double
    Public dSumSqDev() As Double
    Public dPopVar() As Double
    Public dPopSD() As Double
    Public dSampleVar() As Double
    Public dSampleSD() As Double
    Public dSE() As Double
    Public dCentraMomentum2() As Double
    Public dCentraMomentum3() As Double
    Public dCentraMomentum4() As Double
    Public dSkewness() As Double
    Public dSkewSample() As Double
    Public dKurtosis() As Double
    Public dKurtoSample() As Double
    Public dSpotSum(,) As Double
    Public dSpotSS(,) As Double
    Public dSpotSSD(,) As Double
    Public dSpotMean(,) As Double
    Public dSpotSD(,) As Double
    Public dSpotVar(,) As Double
    Public dSpotQuartile(,,) As Double
    Public isPositive As Boolean        'Test for positive data

    '*** Special data ***
    Public isLegalData As Boolean
    Public isLegalData2 As Boolean

    '********* Regression variables **********
    Public iBetaSu As Integer           'Number of Beta in regression
    Public iLess As Integer
    Public iHowManyDiffData As Integer
    Public dDataForReg(,) As Double
    Public dMeanOfDataForReg() As Double
    Public dBeta(,) As Double           'Regression coefficient
    Public sVariables() As String
    '*** Time Series variable ***
    Public dData3(,,) As Double

    '*** Sigmoid regression ***
    Public dMaxofYInSigmoidReg As Double
    Public dConstForSigmoid As Double
    Public dGroupData(,) As Double

    '*** Licence state ***
    Public bRealKey As Boolean
    Public sMyKey As String
    Public bExpired As Boolean

    '*** More representative variables ***
    Public iRow As Integer, iCol As Integer
    Public iHigh As Integer
    Public iRowCol(,) As Integer
    Public sRank(,) As Single
    Public isNested As Boolean
    Public iSubGroup As Integer
    Public dMissingValue As Double

    '*** Use for matrix calculation ***
    Public dX(,) As Double
    Public dXt(,) As Double
    Public dXtX(,) As Double
    Public dXtXinverse(,) As Double
    Public dY(,) As Double
    Public dXtY(,) As Double
    Public dYp(,) As Double
    Public isExistInverse As Boolean    'Decide if inverse exist
    Public SSR As Double
    Public SSE As Double
    Public SST As Double
    Public MSR As Double
    Public MSE As Double
    Public MST As Double

    '*** non-numeric data ***
    Public sData(,) As String
    Public sDataSorted(,) As String
    Public sSameData(,) As String
    Public iSameData(,) As Integer
    Public iHowManySame() As Integer
    Public dCV(,) As Double
    Public dCVi(,) As Double

End Module
