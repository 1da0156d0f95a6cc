/*
 * How a request is sent; stored by name in RequestMethod.
 */
namespace Auth.Models.Enums;

public enum RequestMethods
{
    HttpRedirect,
    HttpPost
}
