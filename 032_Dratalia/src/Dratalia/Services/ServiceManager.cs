using System;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Dratalia.Interfaces;
using Dratalia.Services.ServiceFactory;

namespace Dratalia.Services;

public class ServiceManager : LicenseContext, IServiceManager, IServiceProvider
{
   private readonly ConcurrentDictionary<Type, Object> _container;

   /// <summary>
   /// Keyed by exact requested type, so one object registered as T is not found when asked for as a
   /// base or interface.
   /// </summary>
   public ServiceManager()
   {_container=new ();}

   /// <summary>
   /// Create controller for given service type.
   /// </summary>
   /// <typeparam name="T">Type of service.</typeparam>
   /// <returns>Contoller of service.</returns>
   public T CreateController<T>()
   {
      return Dratalia.Services.ServiceFactory.Factory.CreateController<T>(this);
   }

   /// <summary>
   /// Add service.
   /// </summary>
   /// <param name="service">Service to add.</param>
   /// <typeparam name="T">Type of service to add. Must be inherited from service given as service argument.</typeparam>
   public void Add<T>(Object service)
   {
      // Non-generic | evaluates both sides. A null service passes, but TryAdd keeps an existing
      // entry. A non-null service must be assignable to T and is ignored when T is already
      // registered.
      if ((service is T && !_container.ContainsKey(typeof(T))) | (service == null))
      {
         _container.TryAdd(typeof(T),service);
      }
   }

   /// <summary>
   /// Get service of given type in container or instantiate service with constructor with arguments from container.
   /// </summary>
   /// <typeparam name="T">Type of service to find.</typeparam>
   /// <returns>Object of type requested.</returns>
   public T GetService<T>()
   {return GetService<T>(null);}
   
   /// <summary>
   /// Create service of given type.
   /// </summary>
   /// <typeparam name="T">Type of service. Note! Existing service of this kind in containter will be overwritten.</typeparam>
   /// <returns>Created service.</returns>
   public T CreateService<T>()
   {return CreateService<T>(null);}


   /// <summary>
   /// Get service of given type in container or instantiate service with constructor with arguments from container.
   /// </summary>
   /// <typeparam name="T">Type of service to find.</typeparam>
   /// <param name="obj">Object of CreateServices factory extension type. Note! Field for object for UI service patterns.</param>
   /// <returns>Object of type requested.</returns>
   public T GetService<T>(object obj)
   {
      T service = default(T);
      // Contains-then-index is two separate reads. A concurrent Remove between them makes the
      // indexer throw KeyNotFoundException.
      if(_container.ContainsKey(typeof(T)))
      {service =(T)_container[typeof(T)];}

      // A stored null counts as missing, so registering null under T defers creation to the
      // factory on first request.
      if(service == null)
      {
         service=ServiceFactory.Factory.GetService<T>(this,obj);
         // Indexer assignment overwrites, so a concurrent caller's factory result for the same T
         // can replace this one. Each caller still returns its own instance.
         _container[typeof(T)]=service;
      }
      return service;
   }
   
   /// <summary>
   /// Create service of given type.
   /// </summary>
   /// <typeparam name="T">Type of service. Note! Existing service of this kind in containter will be overwritten.</typeparam>
   /// <param name="obj">Object of CreateServices factory extension type. Note! Field for object for UI service patterns.</param>
   /// <returns>Created service.</returns>
   public T CreateService<T>(object obj)
   {return ServiceFactory.Factory.GetService<T>(this, obj);}

   public void Remove<T>()
   {
      Object ret;
      if (_container.TryRemove(typeof(T),out ret))
      {
         // Only the removed entry is disposed. Callers still holding it get a disposed object.
         if (ret is IDisposable == true)
         {
            ((IDisposable)ret).Dispose();
         }
      }
   }
}
