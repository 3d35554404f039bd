/*
 * Fills a read-only page with a batch's document counts and symbol statistics, showing uncertain
 * and verification symbols as percentages of recognized symbols.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
    public partial class BatchPropertiesProcessinglPage : UserControl
    {
        public BatchPropertiesProcessinglPage(Batch batch)
        {
            InitializeComponent();
            
            DocAssembled.Text = batch.AssembledDocumentCount.ToString();
            DocRecognized.Text = batch.RecognizedDocumentCount.ToString();
            DocVerified.Text = batch.VerifiedDocumentCount.ToString();
            DocExported.Text = batch.ExportedDocumentCount.ToString();

            // Percentages are computed only when recognized symbols exist, avoiding division by
            // zero. For example, 37 uncertain out of 1000 gives 3.7, which shows as "4%";
            // Math.Round sends halves to the even neighbour, so 2.5 shows as "2%".
            if (batch.RecognizedSymbolCount > 0)
            {
                SymbolRecognizedPer.Text = "100%";
                SymbolRecognized.Text = batch.RecognizedSymbolCount.ToString();

                SymbolUncertainPer.Text = ((int)Math.Round(100.0 * batch.UncertainSymbolCount / batch.RecognizedSymbolCount)) + "%";
                SymbolUncertain.Text = batch.UncertainSymbolCount.ToString();

                SymbolVerificationPer.Text = ((int)Math.Round(100.0 * batch.VerificationSymbolCount / batch.RecognizedSymbolCount)) + "%";
                SymbolVerification.Text = batch.VerificationSymbolCount.ToString();
            }
        }
    }
}
