/*
 * True only when both WEBSITE_INSTANCE_ID and AZURE_FUNCTIONS_ENVIRONMENT are set and non-empty;
 * either one missing gives false.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
    using System;

    internal static class AzureUtils
    {
        public static bool IsAzure =>
            !(string.IsNullOrEmpty(Environment.GetEnvironmentVariable("WEBSITE_INSTANCE_ID")) ||
            string.IsNullOrEmpty(Environment.GetEnvironmentVariable("AZURE_FUNCTIONS_ENVIRONMENT")));
    }
}
