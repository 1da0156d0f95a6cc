/*
 * Relative paths of the license RTF document, the product logo, and one image each for the
 * welcome, progress, finish and finish-error pages.
 */
namespace Wix.ExcelAddIn.UI;

public class ResourcesConstants
{
    public const string LICENSE_FILE_PATH = "License.rtf";
    public const string PRODUCT_LOGO_PATH = @"image/product_logo.png";
    public const string PROGRESS_PAGE_IMAGE_PATH = @"image\ProgressPageImage.gif";
    public const string FINAL_ERROR_PAGE_IMAGE_PATH = @"image\FinishErrorPageImage.png";
    public const string FINAL_PAGE_IMAGE_PATH = @"image\FinishPageImage.gif";
    public const string WELCOME_PAGE_IMAGE_PATH = @"image\WelcomePageImage.png";
}
