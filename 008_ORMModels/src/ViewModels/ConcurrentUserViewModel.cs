/*
 * Holds one user's id, name, token, last-call time and product id. It can be built from either the
 * ConcurrentUser domain model or the ConcurrentUserView. Both mapping constructors copy the same
 * four values and leave UserName null, so the name must be assigned separately when it is needed.
 */
using System;

namespace ORMModels.ViewModels
{
    public class ConcurrentUserViewModel
    {
        string userId;
        string userName;
        string token;
        /// <summary>
        /// DateTime is a value type, so an instance made with the empty constructor reports
        /// DateTime.MinValue here rather than null.
        /// </summary>
        DateTime lastCall;
        string productId;

        public string UserId
        {
            get
            {
                return userId;
            }

            set
            {
                userId = value;
            }
        }

        public string UserName
        {
            get
            {
                return userName;
            }

            set
            {
                userName = value;
            }
        }

        public string Token
        {
            get
            {
                return token;
            }

            set
            {
                token = value;
            }
        }

        public DateTime LastCall
        {
            get
            {
                return lastCall;
            }

            set
            {
                lastCall = value;
            }
        }

        public string ProductId
        {
            get
            {
                return productId;
            }

            set
            {
                productId = value;
            }
        }

        public ConcurrentUserViewModel() { }
        /// <summary>
        /// Copies UserId, Token, LastCall and ProductId through the properties. domainModel is
        /// dereferenced without a check, so a null argument throws NullReferenceException.
        /// </summary>
        public ConcurrentUserViewModel(DomainModels.ConcurrentUser domainModel)
        {
            UserId = domainModel.UserId;
            Token = domainModel.Token;
            LastCall = domainModel.LastCall;
            ProductId = domainModel.ProductId;
        }
        /// <summary>
        /// Copies the same four members as the domain-model constructor, this time taking them from
        /// the view. A null view throws on the first read.
        /// </summary>
        public ConcurrentUserViewModel(BICoreModels.Views.ConcurrentUserView view)
        {
            UserId = view.UserId;
            Token = view.Token; 
            LastCall = view.LastCall;
            ProductId = view.ProductId;
        }
    }
}
